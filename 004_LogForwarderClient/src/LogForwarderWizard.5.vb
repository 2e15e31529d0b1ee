Imports System.ComponentModel

Partial Class LogForwarderWizard
    Inherits System.Windows.Forms.Form

    Private Function AppDotPath() As String
        Dim ppath As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        If Not ppath.EndsWith("\") Then ppath += "\"
        Return ppath
    End Function

    Private Sub LaunchHelp()
        Dim fp As String = System.IO.Path.Combine(AppDotPath(), "Docs\LogForwarder.chm")
        Help.ShowHelp(Me, fp, HelpNavigator.TopicId, "1050")
    End Sub


    Private Sub Users_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        _subs.users = New List(Of String)
        ' A blank box leaves an empty list, not Nothing, because VB compares Nothing as an empty
        ' string. The list is replaced first, so clearing the box also clears earlier entries.
        If Users.Text.Trim = Nothing Then
            Exit Sub
        End If
        ' Empty pieces are kept, so "a,,b" gives "a", "", "b".
        Dim userList() As String = Split(Users.Text.Trim(), ",")
        Dim u As String
        For Each u In userList
            _subs.users.Add(u.Trim())
        Next
    End Sub

    Private Sub Computers_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        _subs.computers = New List(Of String)
        If Computers.Text.Trim = Nothing Then
            Exit Sub
        End If
        Dim computer() As String = Split(Computers.Text.Trim(), ",")
        Dim c As String
        For Each c In computer
            _subs.computers.Add(c.Trim())
        Next
    End Sub

    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, System.Windows.Forms.Border3DStyle.Etched, System.Windows.Forms.Border3DSide.Top)
    End Sub

    Private Sub LogForwarderWizard_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Keywords_DroppingDown(ByVal sender As Object, ByVal e As CancelEventArgs)
        ' Resized on every drop-down so the list always matches the button's current width.
        KeywordsTree.Width = Keywords.Width
    End Sub

    Private Sub LoadKeywords()
        KeywordsTree.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        KeywordsTree.Override.ReserveCheckBoxSpace = Infragistics.Win.DefaultableBoolean.True
        KeywordsTree.Nodes.Clear()
        KeywordsTree.Nodes.Add("0x80000000000000", "Classic")
        KeywordsTree.Nodes.Add("0x20000000000000", "Audit Success")
        KeywordsTree.Nodes.Add("0x10000000000000", "Audit Failure")
        KeywordsTree.Nodes.Add("0x40000000000000", "Correlation Hint")
        KeywordsTree.Nodes.Add("0x8000000000000", "SQM")
        KeywordsTree.Nodes.Add("0x2000000000000", "WDI Context")
        KeywordsTree.Nodes.Add("0x4000000000000", "WDI Diag")
    End Sub

    Private Sub KeywordsTree_AfterCheck(sender As Object, e As Infragistics.Win.UltraWinTree.NodeEventArgs)
        ' While this flag is set, check changes do not update the keyword text boxes.
        If mKeywordCheckStateInProc Then Return

        Dim keys As New List(Of String)
        ' Only top-level nodes are read, in tree order. Keys keep the order they were added in
        ' LoadKeywords.
        For Each node As Infragistics.Win.UltraWinTree.UltraTreeNode In KeywordsTree.Nodes
            If node.CheckedState = CheckState.Checked Then
                keys.Add(node.Key)
            End If
        Next
        ' Stores the node keys, not their captions, for example "0x20000000000000,
        ' 0x10000000000000".
        IKeywords.Text = Join(keys.ToArray(), ", ")
        Keywords.Text = KeywordNameList(keys)
        ValidateKeywords()
    End Sub


End Class
