' Declares the fields of a Windows Forms window made mostly of buttons, each paired with a
' Last-prefixed TextBox or NumericUpDown and sometimes a second editable value control such as
' ProVal or CompanyVal. Every control is a WithEvents field, so Handles clauses elsewhere in the
' class can bind to its events. The constructor runs InitializeComponent once the field
' initializers have built the file dialog and the folder path. Dispose releases the _components
' container first and then the base form.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Data.OleDb

Namespace ChangeAppset
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ChangeAppset
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields stay Nothing until something assigns them, and each new assignment moves
    ''' any Handles-bound handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents NetDBname As System.Windows.Forms.Button
    Friend WithEvents NetServerName As System.Windows.Forms.Button
    Friend WithEvents SQLServerComputerName As System.Windows.Forms.Button
    Friend WithEvents SQLServerInstanceName As System.Windows.Forms.Button
    Friend WithEvents FullScreen As System.Windows.Forms.Button
    Friend WithEvents AutoDetection As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' AutoDetectionVal and the other NumericUpDown fields hold Decimal values limited by their
    ''' Minimum and Maximum; a typed value outside that range is clamped to it.
    ''' </summary>
    Friend WithEvents AutoDetectionVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents LastAutoDetectionVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents LastFullScreenVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents LastSQLServerInstanceNameText As System.Windows.Forms.TextBox
    Friend WithEvents LastSQLServerComputerNameText As System.Windows.Forms.TextBox
    Friend WithEvents LastNetServerNameText As System.Windows.Forms.TextBox
    Friend WithEvents LastNetDBNameText As System.Windows.Forms.TextBox
    Friend WithEvents LastDataBaseNameText As System.Windows.Forms.TextBox
    Friend WithEvents DataBaseName As System.Windows.Forms.Button
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Mode As System.Windows.Forms.Button
    Friend WithEvents LastModeText As System.Windows.Forms.TextBox
    Friend WithEvents ModeText As System.Windows.Forms.ComboBox
    Friend WithEvents LastProVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents ProVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents Pro As System.Windows.Forms.Button
    Friend WithEvents LastCompanyVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents CompanyVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents Company As System.Windows.Forms.Button
    Friend WithEvents LastSMSVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents SMSVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents SMS As System.Windows.Forms.Button
    Friend WithEvents LastMultiUsersVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents MultiUsersVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents MultiUsers As System.Windows.Forms.Button
    Friend WithEvents LastFPVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents FP As System.Windows.Forms.Button
    Friend WithEvents LastRFIDVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents RFID As System.Windows.Forms.Button
    Friend WithEvents LastLANVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents LAN As System.Windows.Forms.Button
    Friend WithEvents LastFPIsNewVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents FPIsNew As System.Windows.Forms.Button
    Friend WithEvents FPIP As System.Windows.Forms.Button
    ''' <summary>
    ''' FPIP and the three RFIDIP entries use a TextBox rather than a NumericUpDown, so their values
    ''' are free text and no range limits apply.
    ''' </summary>
    Friend WithEvents LastFPIPVal As System.Windows.Forms.TextBox
    Friend WithEvents LastSecurityLevelVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents SecurityLevel As System.Windows.Forms.Button
    Friend WithEvents LastGymVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents Gym As System.Windows.Forms.Button
    Friend WithEvents LastRFIDIP3Val As System.Windows.Forms.TextBox
    Friend WithEvents RFIDIP3 As System.Windows.Forms.Button
    Friend WithEvents LastRFIDIsNewVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents RFIDIsNew As System.Windows.Forms.Button
    Friend WithEvents LastRFIDIP2Val As System.Windows.Forms.TextBox
    Friend WithEvents RFIDIP2 As System.Windows.Forms.Button
    Friend WithEvents LastRFIDIP1Val As System.Windows.Forms.TextBox
    Friend WithEvents RFIDIP1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LastWorkBookVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents WorkBook As System.Windows.Forms.Button
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' The MainMenu appears only if it is assigned to the form's Menu property; its MenuItem
    ''' entries raise Click events like the buttons do.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents AdminMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents SepMenuItem As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' This dialog is created by a field initializer, so it exists before InitializeComponent runs;
    ''' being Public, other code can set its filter and starting folder before showing it.
    ''' </summary>
    Public SettingsFileDialog As New OpenFileDialog

    ''' <summary>
    ''' The Program Files path is read once for each form instance, when the field initializers run
    ''' ahead of the constructor body.
    ''' </summary>
    Dim _settingsFilePath As String = My.Computer.FileSystem.SpecialDirectories.ProgramFiles

    ''' <summary>
    ''' The WithEvents control fields can only be used after InitializeComponent returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is disposed even if releasing the container throws.
        Try
            ' disposing is False when the call comes from the finalizer, and other managed objects
            ' must not be touched then; the Nothing check covers the case where no container was
            ' ever created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Form disposal releases the window handle and the child controls attached to it.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
