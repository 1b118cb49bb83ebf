' frmReg: stores the registration name and serial the user types (settings RegName/RegSer, encoded); it checks nothing itself.
Namespace Lorbeto

    Public Class frmReg
        Inherits System.Windows.Forms.Form

        Private mLog As clsLog
        Private mSettings As clsSettings
        ''' <summary>
        ''' Used only in the log message written after the details are stored.
        ''' </summary>
        Private mProductCode As String

        Public Sub New(ByVal Log As clsLog, ByVal Settings As clsSettings, ByVal ProductCode As String, ByVal ProgName As String)
            mLog = Log
            mSettings = Settings
            mProductCode = ProductCode
            InitializeComponent()
            ' Set after InitializeComponent has set the plain Register title, so the program name
            ' replaces it.
            Me.Text = "Register " & ProgName
        End Sub

        Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
            Try
                ' Both values are trimmed before encoding, so spaces typed around them are not
                ' stored.
                mSettings.sSet("RegName", SJVars.clsShared.cEncrypt.EncryptThenWrapW(txtName.Text.Trim()))
                mSettings.sSet("RegSer", SJVars.clsShared.cEncrypt.EncryptThenWrapW(txtSerial.Text.Trim()))
                mLog.AddAction("Registration details stored for " & mProductCode, Reflection.MethodBase.GetCurrentMethod())
            Catch ex As Exception
                mLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
            ' Set outside the Try, so the dialog returns OK even when storing threw; such a
            ' failure shows only in the log.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Sub

#Region " Windows Form Designer generated code "
        Friend WithEvents lblName As Label
        Friend WithEvents txtName As TextBox
        Friend WithEvents lblSerial As Label
        Friend WithEvents txtSerial As TextBox
        Friend WithEvents cmdOK As Button
        ''' <summary>
        ''' Its DialogResult of Cancel closes the dialog with nothing stored.
        ''' </summary>
        Friend WithEvents cmdCancel As Button

        Private Sub InitializeComponent()
            Me.lblName = New Label()
            Me.txtName = New TextBox()
            Me.lblSerial = New Label()
            Me.txtSerial = New TextBox()
            Me.cmdOK = New Button()
            Me.cmdCancel = New Button()
            Me.SuspendLayout()
            Me.lblName.SetBounds(12, 15, 80, 20) : Me.lblName.Text = "Name:" : Me.lblName.Name = "lblName"
            Me.txtName.SetBounds(96, 12, 250, 24) : Me.txtName.Name = "txtName" : Me.txtName.TabIndex = 0
            Me.lblSerial.SetBounds(12, 47, 80, 20) : Me.lblSerial.Text = "Serial:" : Me.lblSerial.Name = "lblSerial"
            Me.txtSerial.SetBounds(96, 44, 250, 24) : Me.txtSerial.Name = "txtSerial" : Me.txtSerial.TabIndex = 1
            Me.cmdOK.SetBounds(160, 80, 90, 26) : Me.cmdOK.Text = "OK" : Me.cmdOK.Name = "cmdOK" : Me.cmdOK.TabIndex = 2
            Me.cmdCancel.SetBounds(256, 80, 90, 26) : Me.cmdCancel.Text = "Cancel" : Me.cmdCancel.Name = "cmdCancel" : Me.cmdCancel.TabIndex = 3
            Me.cmdCancel.DialogResult = DialogResult.Cancel
            Me.AcceptButton = Me.cmdOK
            Me.CancelButton = Me.cmdCancel
            Me.ClientSize = New Size(358, 118)
            Me.Controls.AddRange(New Control() {Me.lblName, Me.txtName, Me.lblSerial, Me.txtSerial, Me.cmdOK, Me.cmdCancel})
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmReg"
            Me.StartPosition = FormStartPosition.CenterParent
            Me.Text = "Register"
            Me.ResumeLayout(False)
        End Sub
#End Region

    End Class

End Namespace
