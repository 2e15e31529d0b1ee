Partial Class LogForwarderWizard
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Type", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Date and Time")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Source")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Task Category")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Event ID")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("User")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Computer")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Message")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ScrollBarLook1 As Infragistics.Win.UltraWinScrollBar.ScrollBarLook = New Infragistics.Win.UltraWinScrollBar.ScrollBarLook
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LogForwarderWizard))
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.WizSelectType = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.LogFileSubscriptionType = New System.Windows.Forms.RadioButton
        Me.EventSubscriptionType = New System.Windows.Forms.RadioButton
        Me.Wiz_Event1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.ChannelTree = New Infragistics.Win.UltraWinTree.UltraTree
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.KeywordsTree = New Infragistics.Win.UltraWinTree.UltraTree
        Me.Keywords = New Infragistics.Win.Misc.UltraDropDownButton
        Me.UltraPopupControlContainer3 = New Infragistics.Win.Misc.UltraPopupControlContainer(Me.components)
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.EventSources = New Infragistics.Win.Misc.UltraDropDownButton
        Me.UltraPopupControlContainer1 = New Infragistics.Win.Misc.UltraPopupControlContainer(Me.components)
        Me.EventSourcesTree = New Infragistics.Win.UltraWinTree.UltraTree
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Computers = New System.Windows.Forms.TextBox
        Me.TaskCategory = New Infragistics.Win.Misc.UltraDropDownButton
        Me.UltraPopupControlContainer2 = New Infragistics.Win.Misc.UltraPopupControlContainer(Me.components)
        Me.TaskCategoryTree = New Infragistics.Win.UltraWinTree.UltraTree
        Me.Users = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.evtError = New System.Windows.Forms.CheckBox
        Me.EventIDs = New System.Windows.Forms.TextBox
        Me.evtWarning = New System.Windows.Forms.CheckBox
        Me.evtAuditFailure = New System.Windows.Forms.CheckBox
        Me.evtInformation = New System.Windows.Forms.CheckBox
        Me.evtAuditSuccess = New System.Windows.Forms.CheckBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Swizzle = New System.Windows.Forms.PictureBox
        Me.Preview = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.Icon16x16 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.RefreshPreview = New Infragistics.Win.Misc.UltraButton
        Me.EventCount = New System.Windows.Forms.Label
        Me.Wiz_Event2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.SyslogFacility = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.Label2 = New System.Windows.Forms.Label
        Me.Wiz_File1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Label3 = New System.Windows.Forms.Label
        Me.Wiz_File2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Label4 = New System.Windows.Forms.Label
        Me.Wiz_File3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Label5 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.butClose = New Infragistics.Win.Misc.UltraButton
        Me.butNext = New Infragistics.Win.Misc.UltraButton
        Me.butBack = New Infragistics.Win.Misc.UltraButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.WizTabControl = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.ClientHeader = New System.Windows.Forms.PictureBox
        Me.IKeywords = New System.Windows.Forms.TextBox
        Me.WizSelectType.SuspendLayout()
        Me.Wiz_Event1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.ChannelTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.KeywordsTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EventSourcesTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TaskCategoryTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.Swizzle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Preview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Wiz_Event2.SuspendLayout()
        CType(Me.SyslogFacility, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Wiz_File1.SuspendLayout()
        Me.Wiz_File2.SuspendLayout()
        Me.Wiz_File3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.WizTabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizTabControl.SuspendLayout()
        CType(Me.ClientHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizSelectType
        '
        Me.WizSelectType.Controls.Add(Me.LogFileSubscriptionType)
        Me.WizSelectType.Controls.Add(Me.EventSubscriptionType)
        Me.WizSelectType.Location = New System.Drawing.Point(-10000, -10000)
        Me.WizSelectType.Name = "WizSelectType"
        Me.WizSelectType.Size = New System.Drawing.Size(805, 530)
        '
        'LogFileSubscriptionType
        '
        Me.LogFileSubscriptionType.AutoSize = True
        Me.LogFileSubscriptionType.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LogFileSubscriptionType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LogFileSubscriptionType.Location = New System.Drawing.Point(23, 63)
        Me.LogFileSubscriptionType.Name = "LogFileSubscriptionType"
        Me.LogFileSubscriptionType.Size = New System.Drawing.Size(140, 19)
        Me.LogFileSubscriptionType.TabIndex = 1
        Me.LogFileSubscriptionType.Text = "Log File subscription"
        Me.LogFileSubscriptionType.UseVisualStyleBackColor = False
        '
        'EventSubscriptionType
        '
        Me.EventSubscriptionType.AutoSize = True
        Me.EventSubscriptionType.BackColor = System.Drawing.Color.WhiteSmoke
        Me.EventSubscriptionType.Checked = True
        Me.EventSubscriptionType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EventSubscriptionType.Location = New System.Drawing.Point(23, 25)
        Me.EventSubscriptionType.Name = "EventSubscriptionType"
        Me.EventSubscriptionType.Size = New System.Drawing.Size(204, 19)
        Me.EventSubscriptionType.TabIndex = 0
        Me.EventSubscriptionType.TabStop = True
        Me.EventSubscriptionType.Text = "Windows Event Log subscription"
        Me.EventSubscriptionType.UseVisualStyleBackColor = False
        '
        'Wiz_Event1
        '
        Me.Wiz_Event1.Controls.Add(Me.SplitContainer1)
        Me.Wiz_Event1.Controls.Add(Me.EventSourcesTree)
        Me.Wiz_Event1.Location = New System.Drawing.Point(0, 0)
        Me.Wiz_Event1.Name = "Wiz_Event1"
        Me.Wiz_Event1.Padding = New System.Windows.Forms.Padding(3)
        Me.Wiz_Event1.Size = New System.Drawing.Size(805, 530)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ChannelTree)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(799, 524)
        Me.SplitContainer1.SplitterDistance = 233
        Me.SplitContainer1.TabIndex = 10
        '
        'ChannelTree
        '
        Me.ChannelTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChannelTree.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChannelTree.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ChannelTree.Location = New System.Drawing.Point(0, 0)
        Me.ChannelTree.Name = "ChannelTree"
        Me.ChannelTree.NodeConnectorColor = System.Drawing.SystemColors.ControlDark
        Me.ChannelTree.Size = New System.Drawing.Size(229, 520)
        Me.ChannelTree.TabIndex = 8
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.AutoScroll = True
        Me.SplitContainer2.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SplitContainer2.Panel1.Controls.Add(Me.IKeywords)
        Me.SplitContainer2.Panel1.Controls.Add(Me.KeywordsTree)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Keywords)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label12)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label7)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label11)
        Me.SplitContainer2.Panel1.Controls.Add(Me.EventSources)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label10)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label9)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Computers)
        Me.SplitContainer2.Panel1.Controls.Add(Me.TaskCategory)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Users)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label6)
        Me.SplitContainer2.Panel1.Controls.Add(Me.TaskCategoryTree)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label8)
        Me.SplitContainer2.Panel1.Controls.Add(Me.evtError)
        Me.SplitContainer2.Panel1.Controls.Add(Me.EventIDs)
        Me.SplitContainer2.Panel1.Controls.Add(Me.evtWarning)
        Me.SplitContainer2.Panel1.Controls.Add(Me.evtAuditFailure)
        Me.SplitContainer2.Panel1.Controls.Add(Me.evtInformation)
        Me.SplitContainer2.Panel1.Controls.Add(Me.evtAuditSuccess)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Panel5)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Panel4)
        Me.SplitContainer2.Size = New System.Drawing.Size(562, 524)
        Me.SplitContainer2.SplitterDistance = 333
        Me.SplitContainer2.SplitterWidth = 5
        Me.SplitContainer2.TabIndex = 26
        '
        'KeywordsTree
        '
        Me.KeywordsTree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KeywordsTree.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeywordsTree.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.KeywordsTree.Location = New System.Drawing.Point(537, 76)
        Me.KeywordsTree.Name = "KeywordsTree"
        Me.KeywordsTree.NodeConnectorColor = System.Drawing.SystemColors.ControlDark
        Me.KeywordsTree.ShowRootLines = False
        Me.KeywordsTree.Size = New System.Drawing.Size(422, 116)
        Me.KeywordsTree.TabIndex = 27
        Me.KeywordsTree.Visible = False
        '
        'Keywords
        '
        Me.Keywords.AcceptsFocus = False
        Me.Keywords.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance26.TextHAlignAsString = "Left"
        Me.Keywords.Appearance = Appearance26
        Me.Keywords.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPButton
        Me.Keywords.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Keywords.Location = New System.Drawing.Point(108, 183)
        Me.Keywords.Name = "Keywords"
        Me.Keywords.PopupItemKey = "KeywordsTree"
        Me.Keywords.PopupItemProvider = Me.UltraPopupControlContainer3
        Me.Keywords.Size = New System.Drawing.Size(443, 26)
        Me.Keywords.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.Button
        Me.Keywords.TabIndex = 26
        Me.Keywords.Text = "<Any Keywords>"
        Me.Keywords.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.Keywords.WrapText = False
        '
        'UltraPopupControlContainer3
        '
        Me.UltraPopupControlContainer3.PopupControl = Me.KeywordsTree
        '
        'Label12
        '
        Me.Label12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(11, 223)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(528, 35)
        Me.Label12.TabIndex = 25
        Me.Label12.Text = "User(s) and Computer(s):  Enter values separated by commas.  For example System, L" & _
            "ocalService, Administrator"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 15)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Event type:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(11, 293)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 15)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "Computer(s):"
        '
        'EventSources
        '
        Me.EventSources.AcceptsFocus = False
        Me.EventSources.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance61.TextHAlignAsString = "Left"
        Me.EventSources.Appearance = Appearance61
        Me.EventSources.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPButton
        Me.EventSources.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EventSources.Location = New System.Drawing.Point(108, 42)
        Me.EventSources.Name = "EventSources"
        Me.EventSources.PopupItemKey = "EventSourcesTree"
        Me.EventSources.PopupItemProvider = Me.UltraPopupControlContainer1
        Me.EventSources.Size = New System.Drawing.Size(443, 26)
        Me.EventSources.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.Button
        Me.EventSources.TabIndex = 5
        Me.EventSources.Text = "<All Event Sources>"
        Me.EventSources.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.EventSources.WrapText = False
        '
        'UltraPopupControlContainer1
        '
        Me.UltraPopupControlContainer1.PopupControl = Me.EventSourcesTree
        '
        'EventSourcesTree
        '
        Me.EventSourcesTree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EventSourcesTree.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EventSourcesTree.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.EventSourcesTree.Location = New System.Drawing.Point(778, 69)
        Me.EventSourcesTree.Name = "EventSourcesTree"
        Me.EventSourcesTree.NodeConnectorColor = System.Drawing.SystemColors.ControlDark
        Me.EventSourcesTree.Size = New System.Drawing.Size(461, 232)
        Me.EventSourcesTree.TabIndex = 6
        Me.EventSourcesTree.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(11, 264)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 15)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "User(s):"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(12, 188)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 15)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "Keywords:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(11, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 15)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Event sources:"
        '
        'Computers
        '
        Me.Computers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Computers.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Computers.Location = New System.Drawing.Point(108, 290)
        Me.Computers.Name = "Computers"
        Me.Computers.Size = New System.Drawing.Size(443, 21)
        Me.Computers.TabIndex = 21
        Me.Computers.WordWrap = False
        '
        'TaskCategory
        '
        Me.TaskCategory.AcceptsFocus = False
        Me.TaskCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.TextHAlignAsString = "Left"
        Me.TaskCategory.Appearance = Appearance5
        Me.TaskCategory.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPButton
        Me.TaskCategory.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TaskCategory.Location = New System.Drawing.Point(108, 151)
        Me.TaskCategory.Name = "TaskCategory"
        Me.TaskCategory.PopupItemKey = "TaskCategoryTree"
        Me.TaskCategory.PopupItemProvider = Me.UltraPopupControlContainer2
        Me.TaskCategory.Size = New System.Drawing.Size(443, 26)
        Me.TaskCategory.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.Button
        Me.TaskCategory.TabIndex = 8
        Me.TaskCategory.Text = "<All Task Categories>"
        Me.TaskCategory.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.TaskCategory.WrapText = False
        '
        'UltraPopupControlContainer2
        '
        Me.UltraPopupControlContainer2.PopupControl = Me.TaskCategoryTree
        '
        'TaskCategoryTree
        '
        Me.TaskCategoryTree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TaskCategoryTree.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TaskCategoryTree.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TaskCategoryTree.Location = New System.Drawing.Point(536, 64)
        Me.TaskCategoryTree.Name = "TaskCategoryTree"
        Me.TaskCategoryTree.NodeConnectorColor = System.Drawing.SystemColors.ControlDark
        Me.TaskCategoryTree.Size = New System.Drawing.Size(446, 232)
        Me.TaskCategoryTree.TabIndex = 10
        Me.TaskCategoryTree.Visible = False
        '
        'Users
        '
        Me.Users.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Users.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Users.Location = New System.Drawing.Point(108, 261)
        Me.Users.Name = "Users"
        Me.Users.Size = New System.Drawing.Size(443, 21)
        Me.Users.TabIndex = 20
        Me.Users.WordWrap = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(11, 155)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 15)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Task category:"
        '
        'Label8
        '
        Me.Label8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 82)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(539, 35)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Includes/Excludes Event IDs:  Enter ID numbers and/or ranges separated by commas. " & _
            " To exclude criteria, type a minus sign first.  For example 1,3,5-99,-76"
        '
        'evtError
        '
        Me.evtError.AutoSize = True
        Me.evtError.Checked = True
        Me.evtError.CheckState = System.Windows.Forms.CheckState.Checked
        Me.evtError.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.evtError.Location = New System.Drawing.Point(108, 13)
        Me.evtError.Name = "evtError"
        Me.evtError.Size = New System.Drawing.Size(53, 19)
        Me.evtError.TabIndex = 12
        Me.evtError.Text = "Error"
        Me.evtError.UseVisualStyleBackColor = True
        '
        'EventIDs
        '
        Me.EventIDs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EventIDs.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EventIDs.Location = New System.Drawing.Point(108, 120)
        Me.EventIDs.Name = "EventIDs"
        Me.EventIDs.Size = New System.Drawing.Size(443, 21)
        Me.EventIDs.TabIndex = 17
        Me.EventIDs.WordWrap = False
        '
        'evtWarning
        '
        Me.evtWarning.AutoSize = True
        Me.evtWarning.Checked = True
        Me.evtWarning.CheckState = System.Windows.Forms.CheckState.Checked
        Me.evtWarning.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.evtWarning.Location = New System.Drawing.Point(167, 13)
        Me.evtWarning.Name = "evtWarning"
        Me.evtWarning.Size = New System.Drawing.Size(72, 19)
        Me.evtWarning.TabIndex = 13
        Me.evtWarning.Text = "Warning"
        Me.evtWarning.UseVisualStyleBackColor = True
        '
        'evtAuditFailure
        '
        Me.evtAuditFailure.AutoSize = True
        Me.evtAuditFailure.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.evtAuditFailure.Location = New System.Drawing.Point(449, 13)
        Me.evtAuditFailure.Name = "evtAuditFailure"
        Me.evtAuditFailure.Size = New System.Drawing.Size(94, 19)
        Me.evtAuditFailure.TabIndex = 16
        Me.evtAuditFailure.Text = "Audit Failure"
        Me.evtAuditFailure.UseVisualStyleBackColor = True
        '
        'evtInformation
        '
        Me.evtInformation.AutoSize = True
        Me.evtInformation.Checked = True
        Me.evtInformation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.evtInformation.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.evtInformation.Location = New System.Drawing.Point(245, 13)
        Me.evtInformation.Name = "evtInformation"
        Me.evtInformation.Size = New System.Drawing.Size(88, 19)
        Me.evtInformation.TabIndex = 14
        Me.evtInformation.Text = "Information"
        Me.evtInformation.UseVisualStyleBackColor = True
        '
        'evtAuditSuccess
        '
        Me.evtAuditSuccess.AutoSize = True
        Me.evtAuditSuccess.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.evtAuditSuccess.Location = New System.Drawing.Point(339, 13)
        Me.evtAuditSuccess.Name = "evtAuditSuccess"
        Me.evtAuditSuccess.Size = New System.Drawing.Size(104, 19)
        Me.evtAuditSuccess.TabIndex = 15
        Me.evtAuditSuccess.Text = "Audit Success"
        Me.evtAuditSuccess.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Swizzle)
        Me.Panel5.Controls.Add(Me.Preview)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(558, 152)
        Me.Panel5.TabIndex = 29
        '
        'Swizzle
        '
        Me.Swizzle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Swizzle.Image = My.Resources.Resources.loading_anim
        Me.Swizzle.Location = New System.Drawing.Point(538, 1)
        Me.Swizzle.Name = "Swizzle"
        Me.Swizzle.Size = New System.Drawing.Size(16, 17)
        Me.Swizzle.TabIndex = 27
        Me.Swizzle.TabStop = False
        Me.Swizzle.Visible = False
        '
        'Preview
        '
        Appearance22.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance22.BorderColor = System.Drawing.SystemColors.AppWorkspace
        Appearance22.BorderColor2 = System.Drawing.SystemColors.AppWorkspace
        Appearance22.TextHAlignAsString = "Left"
        Me.Preview.DisplayLayout.Appearance = Appearance22
        Me.Preview.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 131
        UltraGridColumn2.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 140
        UltraGridColumn3.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 165
        UltraGridColumn4.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.Width = 161
        UltraGridColumn5.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn5.Width = 176
        UltraGridColumn6.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn7.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridColumn8.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        UltraGridColumn8.Header.VisiblePosition = 7
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8})
        Me.Preview.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.Preview.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Appearance21.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance21.BackColor2 = System.Drawing.Color.WhiteSmoke
        Me.Preview.DisplayLayout.CaptionAppearance = Appearance21
        Me.Preview.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[True]
        Appearance1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1.BorderColor = System.Drawing.SystemColors.Window
        Me.Preview.DisplayLayout.GroupByBox.Appearance = Appearance1
        Appearance49.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Preview.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance49
        Me.Preview.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance50.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance50.BackColor2 = System.Drawing.SystemColors.Control
        Appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance50.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Preview.DisplayLayout.GroupByBox.PromptAppearance = Appearance50
        Me.Preview.DisplayLayout.MaxColScrollRegions = 1
        Me.Preview.DisplayLayout.MaxRowScrollRegions = 1
        Appearance51.BackColor = System.Drawing.SystemColors.Window
        Appearance51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Preview.DisplayLayout.Override.ActiveCellAppearance = Appearance51
        Appearance52.BackColor = System.Drawing.SystemColors.Highlight
        Appearance52.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Preview.DisplayLayout.Override.ActiveRowAppearance = Appearance52
        Me.Preview.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.Preview.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.Preview.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.Preview.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.Preview.DisplayLayout.Override.BorderStyleHeader = Infragistics.Win.UIElementBorderStyle.Raised
        Me.Preview.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance53.BackColor = System.Drawing.Color.Transparent
        Me.Preview.DisplayLayout.Override.CardAreaAppearance = Appearance53
        Appearance54.BorderColor = System.Drawing.Color.Silver
        Appearance54.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.Preview.DisplayLayout.Override.CellAppearance = Appearance54
        Me.Preview.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.Preview.DisplayLayout.Override.CellPadding = 0
        Appearance55.BackColor = System.Drawing.SystemColors.Control
        Appearance55.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance55.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance55.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance55.BorderColor = System.Drawing.SystemColors.Window
        Me.Preview.DisplayLayout.Override.GroupByRowAppearance = Appearance55
        Appearance56.TextHAlignAsString = "Left"
        Me.Preview.DisplayLayout.Override.HeaderAppearance = Appearance56
        Me.Preview.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.Preview.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance57.BorderColor = System.Drawing.Color.LightGray
        Me.Preview.DisplayLayout.Override.RowAppearance = Appearance57
        Me.Preview.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance58.BackColor = System.Drawing.Color.Navy
        Appearance58.ForeColor = System.Drawing.Color.White
        Me.Preview.DisplayLayout.Override.SelectedRowAppearance = Appearance58
        Me.Preview.DisplayLayout.Override.SummaryDisplayArea = CType((Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.GroupByRowsFooter Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed), Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Appearance59.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Preview.DisplayLayout.Override.TemplateAddRowAppearance = Appearance59
        Me.Preview.DisplayLayout.Override.WrapHeaderText = Infragistics.Win.DefaultableBoolean.[False]
        Appearance23.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance23.BackColor2 = System.Drawing.Color.WhiteSmoke
        ScrollBarLook1.Appearance = Appearance23
        Appearance24.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance24.BackColor2 = System.Drawing.Color.WhiteSmoke
        ScrollBarLook1.ButtonAppearance = Appearance24
        Appearance25.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance25.BackColor2 = System.Drawing.Color.WhiteSmoke
        ScrollBarLook1.ThumbAppearance = Appearance25
        Appearance20.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance20.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        ScrollBarLook1.TrackAppearance = Appearance20
        Me.Preview.DisplayLayout.ScrollBarLook = ScrollBarLook1
        Me.Preview.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.Preview.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.Preview.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.Preview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Preview.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Preview.ImageList = Me.Icon16x16
        Me.Preview.Location = New System.Drawing.Point(0, 0)
        Me.Preview.Name = "Preview"
        Me.Preview.Size = New System.Drawing.Size(558, 152)
        Me.Preview.TabIndex = 25
        Me.Preview.Text = "Loading..."
        Me.Preview.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Icon16x16
        '
        Me.Icon16x16.ImageStream = CType(resources.GetObject("Icon16x16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Icon16x16.TransparentColor = System.Drawing.Color.Transparent
        Me.Icon16x16.Images.SetKeyName(0, "event_root_16x16.png")
        Me.Icon16x16.Images.SetKeyName(1, "event_log_multi_16x16.png")
        Me.Icon16x16.Images.SetKeyName(2, "event_log_16x16.png")
        Me.Icon16x16.Images.SetKeyName(3, "info_16x16.png")
        Me.Icon16x16.Images.SetKeyName(4, "warning_16x16.png")
        Me.Icon16x16.Images.SetKeyName(5, "error_16x16.png")
        Me.Icon16x16.Images.SetKeyName(6, "audit_ok_16x16.png")
        Me.Icon16x16.Images.SetKeyName(7, "audit_fail_16x16.png")
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.RefreshPreview)
        Me.Panel4.Controls.Add(Me.EventCount)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 152)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(558, 30)
        Me.Panel4.TabIndex = 28
        '
        'RefreshPreview
        '
        Me.RefreshPreview.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPButton
        Me.RefreshPreview.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RefreshPreview.Location = New System.Drawing.Point(3, 3)
        Me.RefreshPreview.Name = "RefreshPreview"
        Me.RefreshPreview.ShowFocusRect = False
        Me.RefreshPreview.Size = New System.Drawing.Size(79, 25)
        Me.RefreshPreview.TabIndex = 28
        Me.RefreshPreview.Text = "Refresh"
        Me.RefreshPreview.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'EventCount
        '
        Me.EventCount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EventCount.BackColor = System.Drawing.Color.WhiteSmoke
        Me.EventCount.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EventCount.Location = New System.Drawing.Point(88, 3)
        Me.EventCount.Name = "EventCount"
        Me.EventCount.Size = New System.Drawing.Size(465, 25)
        Me.EventCount.TabIndex = 26
        Me.EventCount.Text = "0 Events"
        Me.EventCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Wiz_Event2
        '
        Me.Wiz_Event2.Controls.Add(Me.SyslogFacility)
        Me.Wiz_Event2.Controls.Add(Me.Label2)
        Me.Wiz_Event2.Location = New System.Drawing.Point(-10000, -10000)
        Me.Wiz_Event2.Name = "Wiz_Event2"
        Me.Wiz_Event2.Size = New System.Drawing.Size(805, 530)
        '
        'SyslogFacility
        '
        Me.SyslogFacility.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.SyslogFacility.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyslogFacility.Location = New System.Drawing.Point(151, 10)
        Me.SyslogFacility.MaxDropDownItems = 24
        Me.SyslogFacility.Name = "SyslogFacility"
        Me.SyslogFacility.Size = New System.Drawing.Size(363, 22)
        Me.SyslogFacility.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(129, 15)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Default Syslog Facility:"
        '
        'Wiz_File1
        '
        Me.Wiz_File1.Controls.Add(Me.Label3)
        Me.Wiz_File1.Location = New System.Drawing.Point(-10000, -10000)
        Me.Wiz_File1.Name = "Wiz_File1"
        Me.Wiz_File1.Size = New System.Drawing.Size(805, 530)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(21, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 15)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "file 1"
        '
        'Wiz_File2
        '
        Me.Wiz_File2.Controls.Add(Me.Label4)
        Me.Wiz_File2.Location = New System.Drawing.Point(-10000, -10000)
        Me.Wiz_File2.Name = "Wiz_File2"
        Me.Wiz_File2.Size = New System.Drawing.Size(805, 530)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 15)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "file 2"
        '
        'Wiz_File3
        '
        Me.Wiz_File3.Controls.Add(Me.Label5)
        Me.Wiz_File3.Location = New System.Drawing.Point(-10000, -10000)
        Me.Wiz_File3.Name = "Wiz_File3"
        Me.Wiz_File3.Size = New System.Drawing.Size(805, 530)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(25, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 15)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "file 3"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 68)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(805, 581)
        Me.Panel2.TabIndex = 4
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel3.Controls.Add(Me.butClose)
        Me.Panel3.Controls.Add(Me.butNext)
        Me.Panel3.Controls.Add(Me.butBack)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 528)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(805, 53)
        Me.Panel3.TabIndex = 4
        '
        'butClose
        '
        Me.butClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butClose.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPButton
        Me.butClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butClose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butClose.Location = New System.Drawing.Point(714, 14)
        Me.butClose.Name = "butClose"
        Me.butClose.ShowFocusRect = False
        Me.butClose.Size = New System.Drawing.Size(79, 26)
        Me.butClose.TabIndex = 4
        Me.butClose.Text = "Cancel"
        Me.butClose.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'butNext
        '
        Me.butNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butNext.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPButton
        Me.butNext.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butNext.Location = New System.Drawing.Point(620, 14)
        Me.butNext.Name = "butNext"
        Me.butNext.ShowFocusRect = False
        Me.butNext.Size = New System.Drawing.Size(79, 26)
        Me.butNext.TabIndex = 3
        Me.butNext.Text = "Next >"
        Me.butNext.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'butBack
        '
        Me.butBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butBack.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPButton
        Me.butBack.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butBack.Location = New System.Drawing.Point(535, 14)
        Me.butBack.Name = "butBack"
        Me.butBack.ShowFocusRect = False
        Me.butBack.Size = New System.Drawing.Size(79, 26)
        Me.butBack.TabIndex = 2
        Me.butBack.Text = "< Back"
        Me.butBack.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.WizTabControl)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 51)
        Me.Panel1.Size = New System.Drawing.Size(805, 581)
        Me.Panel1.TabIndex = 0
        '
        'WizTabControl
        '
        Appearance13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.WizTabControl.ActiveTabAppearance = Appearance13
        Appearance14.BorderColor = System.Drawing.Color.Black
        Appearance14.BorderColor2 = System.Drawing.Color.DarkGray
        Me.WizTabControl.Appearance = Appearance14
        Appearance15.BackColor = System.Drawing.Color.WhiteSmoke
        Me.WizTabControl.ClientAreaAppearance = Appearance15
        Me.WizTabControl.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.WizTabControl.Controls.Add(Me.WizSelectType)
        Me.WizTabControl.Controls.Add(Me.Wiz_Event1)
        Me.WizTabControl.Controls.Add(Me.Wiz_Event2)
        Me.WizTabControl.Controls.Add(Me.Wiz_File1)
        Me.WizTabControl.Controls.Add(Me.Wiz_File2)
        Me.WizTabControl.Controls.Add(Me.Wiz_File3)
        Me.WizTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance17.BackColor = System.Drawing.Color.Azure
        Appearance17.BackColor2 = System.Drawing.Color.LightBlue
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.GlassTop20
        Appearance17.BorderColor = System.Drawing.Color.SteelBlue
        Appearance17.BorderColor2 = System.Drawing.Color.SteelBlue
        Appearance17.BorderColor3DBase = System.Drawing.Color.SlateGray
        Appearance17.ForeColor = System.Drawing.Color.Black
        Me.WizTabControl.HotTrackAppearance = Appearance17
        Me.WizTabControl.Location = New System.Drawing.Point(0, 0)
        Me.WizTabControl.Name = "WizTabControl"
        Me.WizTabControl.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.WizTabControl.Size = New System.Drawing.Size(805, 530)
        Me.WizTabControl.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.VisualStudio2005
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Appearance16.ForeColor = System.Drawing.Color.White
        Me.WizTabControl.TabHeaderAreaAppearance = Appearance16
        Me.WizTabControl.TabIndex = 9
        Me.WizTabControl.TabPadding = New System.Drawing.Size(12, 1)
        Appearance18.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Appearance18.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Appearance18.ForeColor = System.Drawing.Color.White
        UltraTab1.Appearance = Appearance18
        Appearance65.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance65.BackColor2 = System.Drawing.Color.WhiteSmoke
        UltraTab1.ClientAreaAppearance = Appearance65
        Appearance2.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance2.BackColor2 = System.Drawing.Color.WhiteSmoke
        Appearance2.ForeColor = System.Drawing.Color.Black
        UltraTab1.SelectedAppearance = Appearance2
        UltraTab1.TabPage = Me.WizSelectType
        UltraTab1.Text = "Subscriptions"
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Appearance3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Appearance3.ForeColor = System.Drawing.Color.White
        UltraTab2.Appearance = Appearance3
        Appearance48.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance48.BackColor2 = System.Drawing.Color.WhiteSmoke
        UltraTab2.ClientAreaAppearance = Appearance48
        Appearance4.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance4.BackColor2 = System.Drawing.Color.WhiteSmoke
        Appearance4.ForeColor = System.Drawing.Color.Black
        UltraTab2.SelectedAppearance = Appearance4
        UltraTab2.TabPage = Me.Wiz_Event1
        UltraTab2.Text = "Syslog Servers"
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Appearance6.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Appearance6.ForeColor = System.Drawing.Color.White
        UltraTab3.Appearance = Appearance6
        Appearance66.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance66.BackColor2 = System.Drawing.Color.WhiteSmoke
        UltraTab3.ClientAreaAppearance = Appearance66
        Appearance8.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance8.BackColor2 = System.Drawing.Color.Gainsboro
        Appearance8.ForeColor = System.Drawing.Color.Black
        UltraTab3.SelectedAppearance = Appearance8
        UltraTab3.TabPage = Me.Wiz_Event2
        UltraTab3.Text = "Test"
        Appearance9.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance9.BackColor2 = System.Drawing.Color.WhiteSmoke
        UltraTab5.ClientAreaAppearance = Appearance9
        UltraTab5.TabPage = Me.Wiz_File1
        UltraTab5.Text = "tab1"
        Appearance12.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance12.BackColor2 = System.Drawing.Color.WhiteSmoke
        UltraTab6.ClientAreaAppearance = Appearance12
        UltraTab6.TabPage = Me.Wiz_File2
        UltraTab6.Text = "tab2"
        Appearance46.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance46.BackColor2 = System.Drawing.Color.WhiteSmoke
        UltraTab4.ClientAreaAppearance = Appearance46
        UltraTab4.TabPage = Me.Wiz_File3
        UltraTab4.Text = "tab3"
        Me.WizTabControl.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab5, UltraTab6, UltraTab4})
        Me.WizTabControl.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(805, 530)
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(23, 59)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(138, 18)
        Me.RadioButton1.TabIndex = 1
        Me.RadioButton1.Text = "Log File subscription"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Checked = True
        Me.RadioButton2.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(23, 23)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(200, 18)
        Me.RadioButton2.TabIndex = 0
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Windows Event Log subscription"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'ClientHeader
        '
        Me.ClientHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.ClientHeader.Location = New System.Drawing.Point(0, 0)
        Me.ClientHeader.Name = "ClientHeader"
        Me.ClientHeader.Size = New System.Drawing.Size(805, 68)
        Me.ClientHeader.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ClientHeader.TabIndex = 1
        Me.ClientHeader.TabStop = False
        '
        'IKeywords
        '
        Me.IKeywords.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IKeywords.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IKeywords.Location = New System.Drawing.Point(108, 215)
        Me.IKeywords.Name = "IKeywords"
        Me.IKeywords.Size = New System.Drawing.Size(443, 21)
        Me.IKeywords.TabIndex = 28
        Me.IKeywords.Visible = False
        Me.IKeywords.WordWrap = False
        '
        'LogForwarderWizard
        '
        Me.AcceptButton = Me.butNext
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.butClose
        Me.ClientSize = New System.Drawing.Size(805, 649)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.ClientHeader)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "LogForwarderWizard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Subscription Wizard - Northwind Log Forwarder for Windows"
        Me.WizSelectType.ResumeLayout(False)
        Me.WizSelectType.PerformLayout()
        Me.Wiz_Event1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.ChannelTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.KeywordsTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EventSourcesTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TaskCategoryTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        CType(Me.Swizzle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Preview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Wiz_Event2.ResumeLayout(False)
        Me.Wiz_Event2.PerformLayout()
        CType(Me.SyslogFacility, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Wiz_File1.ResumeLayout(False)
        Me.Wiz_File1.PerformLayout()
        Me.Wiz_File2.ResumeLayout(False)
        Me.Wiz_File2.PerformLayout()
        Me.Wiz_File3.ResumeLayout(False)
        Me.Wiz_File3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.WizTabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizTabControl.ResumeLayout(False)
        CType(Me.ClientHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
