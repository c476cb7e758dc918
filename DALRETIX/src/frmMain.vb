' Holds the state for the main window: two ArrayList fields and a counter, a bitmap field, Win32
' imports with the flags for graying or re-enabling the Close command on the window's system menu,
' and the WithEvents fields for every control on the form. The constructor calls the base Form
' constructor and then InitializeComponent, so the control fields can be used only after that call
' returns. Dispose releases the components container only when called with Disposing set to True,
' and always passes the call on to the base Form.
Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

	'Needed for collecting feeds
	Private feedItems As ArrayList
	Private feedLocalItems As ArrayList
	''' <summary>
	''' An Integer field starts at 0 until code assigns it.
	''' </summary>
	Private nCount As Integer
	
    ''' <summary>
    ''' Passing 0 for revert returns a handle to the window's menu that can be changed; passing a
    ''' nonzero value resets the menu to its default instead.
    ''' </summary>
    Private Declare Function GetSystemMenu Lib "user32" (ByVal hwnd As Integer, ByVal revert As Integer) As Integer
    ''' <summary>
    ''' The enable argument is a combination of the flags below; the return value is the item's
    ''' previous state, or -1 when the item does not exist.
    ''' </summary>
    Private Declare Function EnableMenuItem Lib "user32" (ByVal menu As Integer, ByVal ideEnableItem As Integer, ByVal enable As Integer) As Integer
	''' <summary>
	''' This is the system command for Close; graying it also disables the title-bar close button.
	''' </summary>
	Const SC_CLOSE As Integer = &HF060
	''' <summary>
	''' Both MF_BYCOMMAND and MF_ENABLED are 0, so MF_BYCOMMAND Or MF_ENABLED is 0 and re-enables
	''' the item, while MF_BYCOMMAND Or MF_GRAYED is 1 and grays it, with the item found by its
	''' command ID.
	''' </summary>
	Const MF_BYCOMMAND As Integer = &H0
	Const MF_GRAYED As Integer = &H1
	Const MF_ENABLED As Integer = &H0
	
	''' <summary>
	''' The field stays Nothing until assigned, and Dispose below does not release it.
	''' </summary>
	Dim img As System.Drawing.Bitmap

#Region "Windows Form Designer generated code "
	''' <summary>
	''' Control fields stay Nothing until InitializeComponent runs, so no code that touches them may
	''' come before that call.
	''' </summary>
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is True for an explicit Dispose call and False from the finalizer, when other
		' managed objects may already be finalized and must not be touched.
		If Disposing Then
			' The container can be Nothing, so it is checked before use.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base call runs whatever the value of Disposing, so the Form can release its own
		' resources.
		MyBase.Dispose(Disposing)
	End Sub
	
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' WithEvents lets methods in this partial class attach to control events through Handles
	''' clauses, and assigning a new control to such a field moves those handlers to the new
	''' control.
	''' </summary>
	Friend WithEvents lblConnection As System.Windows.Forms.Label
	Friend WithEvents pSetup As System.Windows.Forms.Panel
	Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
	Friend WithEvents lblSetupHeader As System.Windows.Forms.Label
	Friend WithEvents btnSetUpOk As System.Windows.Forms.Button
	Friend WithEvents btnSetUpCancel As System.Windows.Forms.Button
	Friend WithEvents pbM01 As System.Windows.Forms.PictureBox
	Friend WithEvents pbM02 As System.Windows.Forms.PictureBox
	Friend WithEvents pbM03 As System.Windows.Forms.PictureBox
	Friend WithEvents pbM04 As System.Windows.Forms.PictureBox
	Friend WithEvents pbM06 As System.Windows.Forms.PictureBox
	Friend WithEvents pbM05 As System.Windows.Forms.PictureBox
	Friend WithEvents pbM07 As System.Windows.Forms.PictureBox
	Friend WithEvents pbCompany As System.Windows.Forms.PictureBox
	Friend WithEvents btnGetCustomerInfo As System.Windows.Forms.Button
	Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
	Friend WithEvents btnGetCustDownloads As System.Windows.Forms.Button
	Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
	Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
	Friend WithEvents btnGetModuleUpdates As System.Windows.Forms.Button
	Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents pbA06 As System.Windows.Forms.PictureBox
	Friend WithEvents pbA05 As System.Windows.Forms.PictureBox
	Friend WithEvents pbA04 As System.Windows.Forms.PictureBox
	Friend WithEvents pbA03 As System.Windows.Forms.PictureBox
	Friend WithEvents pbA02 As System.Windows.Forms.PictureBox
	Friend WithEvents pbA01 As System.Windows.Forms.PictureBox
	Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents gb01 As System.Windows.Forms.GroupBox
	Friend WithEvents lblNotInstalled As System.Windows.Forms.Label
	Friend WithEvents lblText As System.Windows.Forms.Label
	Friend WithEvents pbA12 As System.Windows.Forms.PictureBox
	Friend WithEvents pbA11 As System.Windows.Forms.PictureBox
	Friend WithEvents pbA10 As System.Windows.Forms.PictureBox
	Friend WithEvents pbA09 As System.Windows.Forms.PictureBox
	Friend WithEvents pbA08 As System.Windows.Forms.PictureBox
	Friend WithEvents pbA07 As System.Windows.Forms.PictureBox
	Friend WithEvents lblInstall0 As System.Windows.Forms.Label
	Friend WithEvents rbNetwork As System.Windows.Forms.RadioButton
	Friend WithEvents rbLocal As System.Windows.Forms.RadioButton
	Friend WithEvents btnSetUpBrowse As System.Windows.Forms.Button
	Friend WithEvents txtModuleLaunchFolder As System.Windows.Forms.TextBox
	Friend WithEvents lblTooltip0 As System.Windows.Forms.Label
	Friend WithEvents txtModuleToolTip As System.Windows.Forms.TextBox
	Friend WithEvents lblModule As System.Windows.Forms.Label
	Friend WithEvents lblFolder As System.Windows.Forms.Label
	Friend WithEvents lblFolder0 As System.Windows.Forms.Label
	Friend WithEvents lblModule0 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents lblInstalled As System.Windows.Forms.Label
	Friend WithEvents lblInstalled0 As System.Windows.Forms.Label
	Friend WithEvents lblRelease As System.Windows.Forms.Label
	Friend WithEvents lblRelease0 As System.Windows.Forms.Label
	Friend WithEvents lbl As System.Windows.Forms.Label
	Friend WithEvents pbSetUpCorrectFolder As System.Windows.Forms.PictureBox
	Friend WithEvents lblExecutable As System.Windows.Forms.Label
	Friend WithEvents lblLoginCopyRight As System.Windows.Forms.Label
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents lblA01 As System.Windows.Forms.Label
	Friend WithEvents lblA06 As System.Windows.Forms.Label
	Friend WithEvents lblA05 As System.Windows.Forms.Label
	Friend WithEvents lblA04 As System.Windows.Forms.Label
	Friend WithEvents lblA03 As System.Windows.Forms.Label
	Friend WithEvents lblA02 As System.Windows.Forms.Label
	Friend WithEvents lblA12 As System.Windows.Forms.Label
	Friend WithEvents lblA11 As System.Windows.Forms.Label
	Friend WithEvents lblA10 As System.Windows.Forms.Label
	Friend WithEvents lblA09 As System.Windows.Forms.Label
	Friend WithEvents lblA08 As System.Windows.Forms.Label
	Friend WithEvents lblA07 As System.Windows.Forms.Label
	''' <summary>
	''' One ToolTip component can supply tip text for any number of controls on the form.
	''' </summary>
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents lblCompany As System.Windows.Forms.Label
	Friend WithEvents lblM01 As System.Windows.Forms.Label
	Friend WithEvents lblM02 As System.Windows.Forms.Label
	Friend WithEvents lblM03 As System.Windows.Forms.Label
	Friend WithEvents lblM04 As System.Windows.Forms.Label
	Friend WithEvents lblM05 As System.Windows.Forms.Label
	Friend WithEvents lblM06 As System.Windows.Forms.Label
	Friend WithEvents lblM07 As System.Windows.Forms.Label
	Friend WithEvents Button2 As System.Windows.Forms.Button
	Friend WithEvents Button3 As System.Windows.Forms.Button
	Friend WithEvents Button4 As System.Windows.Forms.Button
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Panel1Icon As System.Windows.Forms.PictureBox
    Friend WithEvents pSetupIcon As System.Windows.Forms.PictureBox
	Friend WithEvents Button5 As System.Windows.Forms.Button
	Friend WithEvents btnSetUpTest As System.Windows.Forms.Button
#End Region
End Class
