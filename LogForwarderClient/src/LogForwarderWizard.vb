' Declares the designer-generated half of a wizard-style Windows Forms dialog for setting up log
' forwarding. The form's controls include tab pages, radio buttons for choosing between event and
' log file subscriptions, trees and drop-down buttons for channels, event sources, task categories
' and keywords, level check boxes, text boxes for IDs, computers and users, a preview grid, and a
' syslog facility combo. Alongside the controls it holds 64-bit keyword mask constants and private
' state fields. Dispose releases the designer's component container before handing off to the base
' form.
Imports System.Security
Imports Microsoft.Win32

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class LogForwarderWizard
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The component container is disposed only on an explicit Dispose call (disposing
            ' True) and only if the designer created it; on the finalizer path (disposing False)
            ' managed objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, the base Dispose still runs if disposing the component container
            ' throws, so the form's own handle and resources are always released.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls through Handles clauses, and Friend
    ''' lets code elsewhere in the same assembly reach each control directly.
    ''' </summary>
    Friend WithEvents ClientHeader As System.Windows.Forms.PictureBox
    Friend WithEvents Icon16x16 As System.Windows.Forms.ImageList
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents butClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butNext As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butBack As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents WizTabControl As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents WizSelectType As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents LogFileSubscriptionType As System.Windows.Forms.RadioButton
    Friend WithEvents EventSubscriptionType As System.Windows.Forms.RadioButton
    Friend WithEvents Wiz_Event1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ChannelTree As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents Wiz_Event2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Wiz_File1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Wiz_File2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Wiz_File3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents EventSourcesTree As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents EventSources As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents UltraPopupControlContainer1 As Infragistics.Win.Misc.UltraPopupControlContainer
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TaskCategory As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents TaskCategoryTree As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents UltraPopupControlContainer2 As Infragistics.Win.Misc.UltraPopupControlContainer
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' There is one check box per event level or audit outcome, so any combination of the five can
    ''' be selected at once.
    ''' </summary>
    Friend WithEvents evtAuditSuccess As System.Windows.Forms.CheckBox
    Friend WithEvents evtInformation As System.Windows.Forms.CheckBox
    Friend WithEvents evtWarning As System.Windows.Forms.CheckBox
    Friend WithEvents evtError As System.Windows.Forms.CheckBox
    Friend WithEvents evtAuditFailure As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents EventIDs As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Computers As System.Windows.Forms.TextBox
    Friend WithEvents Users As System.Windows.Forms.TextBox
    Friend WithEvents Preview As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents EventCount As System.Windows.Forms.Label
    Friend WithEvents Swizzle As System.Windows.Forms.PictureBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents RefreshPreview As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents SyslogFacility As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents KeywordsTree As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents Keywords As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents UltraPopupControlContainer3 As Infragistics.Win.Misc.UltraPopupControlContainer
    Friend WithEvents IKeywords As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Zero sets no bits, so a bitwise And of any keyword mask with this constant always yields
    ''' zero.
    ''' </summary>
    Private Const WINEVT_KEYWORD_ANY As ULong = &H0UL
    ''' <summary>
    ''' Each constant from here on sets exactly one bit, rising from bit 48 (&amp;H1000000000000 =
    ''' 2^48) to bit 62; bits 0 to 47 and bit 63 have no constant here.
    ''' </summary>
    Private Const WINEVENT_KEYWORD_RESERVED_48 As ULong = &H1000000000000UL
    Private Const WINEVENT_KEYWORD_WDI_CONTEXT As ULong = &H2000000000000UL
    Private Const WINEVENT_KEYWORD_WDI_DIAG As ULong = &H4000000000000UL
    Private Const WINEVENT_KEYWORD_SQM As ULong = &H8000000000000UL
    ''' <summary>
    ''' Audit failure is bit 52 (2^52) and the next line's audit success is bit 53, so a mask
    ''' selecting both is &amp;H30000000000000.
    ''' </summary>
    Private Const WINEVENT_KEYWORD_AUDIT_FAILURE As ULong = &H10000000000000UL
    Private Const WINEVENT_KEYWORD_AUDIT_SUCCESS As ULong = &H20000000000000UL
    Private Const WINEVENT_KEYWORD_CORRELATION_HINT As ULong = &H40000000000000UL
    ''' <summary>
    ''' The UL suffix makes every literal a ULong, so the high bits through &amp;H4000000000000000
    ''' keep their values unsigned when masks are combined with Or.
    ''' </summary>
    Private Const WINEVENT_KEYWORD_EVENTLOG_CLASSIC As ULong = &H80000000000000UL
    Private Const WINEVENT_KEYWORD_RESERVED_56 As ULong = &H100000000000000UL
    Private Const WINEVENT_KEYWORD_RESERVED_57 As ULong = &H200000000000000UL
    Private Const WINEVENT_KEYWORD_RESERVED_58 As ULong = &H400000000000000UL
    Private Const WINEVENT_KEYWORD_RESERVED_59 As ULong = &H800000000000000UL
    Private Const WINEVENT_KEYWORD_RESERVED_60 As ULong = &H1000000000000000UL
    Private Const WINEVENT_KEYWORD_RESERVED_61 As ULong = &H2000000000000000UL
    Private Const WINEVENT_KEYWORD_RESERVED_62 As ULong = &H4000000000000000UL

    ''' <summary>
    ''' A class-level Dim is Private to the form, and this flag starts False until code sets it.
    ''' </summary>
    Dim bCalibri As Boolean

    Dim sWizardCaption As String
    ''' <summary>
    ''' Starts at 0 and the caption starts as Nothing, until code assigns them.
    ''' </summary>
    Dim SubscriptionType As Integer

    ''' <summary>
    ''' Both flags start False and are private to the form.
    ''' </summary>
    Dim mCheckStateInProc As Boolean
    Dim mKeywordCheckStateInProc As Boolean

    Dim bEventSourceChannelChange As Boolean
    Dim bTaskCategoryChannelChange As Boolean

    ''' <summary>
    ''' Public, so code outside the form can read or replace this subscription object; it stays
    ''' Nothing until something assigns it.
    ''' </summary>
    Public _subs As Configuration.EventLogSubscription

    Private bReapplyEventSourceSelectionAfterAsync As Boolean
    Private bReapplyTaskCategorySelectionAfterAsync As Boolean

    ''' <summary>
    ''' Neither list is created here, so both stay Nothing until code assigns a new List before
    ''' adding any ID.
    ''' </summary>
    Private includeEventIDs As List(Of String)
    Private excludeEventIDs As List(Of String)
End Class
