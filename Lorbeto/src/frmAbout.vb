' frmAbout: the about box: the program's name, version and copyright, with a donate button that HideDonate removes.
Namespace Lorbeto

    Public Class frmAbout
        Inherits System.Windows.Forms.Form

        Private mLog As clsLog

        Public Sub New(ByVal Log As clsLog)
            ' Set before InitializeComponent and the Try block, so the Catch below can log through
            ' it.
            mLog = Log
            InitializeComponent()
            Try
                ' With no entry assembly, this library's own name and version are shown instead.
                Dim asm As Reflection.Assembly = If(Reflection.Assembly.GetEntryAssembly(), Reflection.Assembly.GetExecutingAssembly())
                Dim an As Reflection.AssemblyName = asm.GetName()
                Me.Text = "About " & an.Name
                lblTitle.Text = an.Name
                lblVersion.Text = "Version " & an.Version.ToString()
                Dim cr As Reflection.AssemblyCopyrightAttribute = CType(Attribute.GetCustomAttribute(asm, GetType(Reflection.AssemblyCopyrightAttribute)), Reflection.AssemblyCopyrightAttribute)
                If cr IsNot Nothing Then lblCopyright.Text = cr.Copyright
            Catch ex As Exception
                ' On failure, the form keeps its designer defaults ("About" and blank labels), and
                ' the error is logged but not shown.
                mLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

        Public Sub HideDonate()
            ' Only hidden: the button stays in Controls, and its handler stays attached.
            cmdDonate.Visible = False
        End Sub

        Private Sub cmdDonate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDonate.Click
            ' Opens BaseAddress & "donate.html", so the page follows the WebBaseAddress setting.
            SJVars.clsShared.cWWW.VisitSpacejockCom("donate.html")
        End Sub

        Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
            ' OK is both AcceptButton and CancelButton, so Enter and Esc also close the box.
            Me.Close()
        End Sub

#Region " Windows Form Designer generated code "
        Friend WithEvents lblTitle As Label
        Friend WithEvents lblVersion As Label
        Friend WithEvents lblCopyright As Label
        Friend WithEvents cmdDonate As Button
        Friend WithEvents cmdOK As Button

        Private Sub InitializeComponent()
            Me.lblTitle = New Label()
            Me.lblVersion = New Label()
            Me.lblCopyright = New Label()
            Me.cmdDonate = New Button()
            Me.cmdOK = New Button()
            Me.SuspendLayout()
            Me.lblTitle.SetBounds(12, 12, 316, 28) : Me.lblTitle.Name = "lblTitle"
            Me.lblTitle.Font = New Font(Me.Font.FontFamily, 14, FontStyle.Bold)
            Me.lblVersion.SetBounds(12, 46, 316, 20) : Me.lblVersion.Name = "lblVersion"
            Me.lblCopyright.SetBounds(12, 70, 316, 20) : Me.lblCopyright.Name = "lblCopyright"
            Me.cmdDonate.SetBounds(12, 104, 100, 26) : Me.cmdDonate.Text = "Donate" : Me.cmdDonate.Name = "cmdDonate"
            Me.cmdOK.SetBounds(228, 104, 100, 26) : Me.cmdOK.Text = "OK" : Me.cmdOK.Name = "cmdOK"
            Me.AcceptButton = Me.cmdOK
            Me.CancelButton = Me.cmdOK
            Me.ClientSize = New Size(340, 142)
            Me.Controls.AddRange(New Control() {Me.lblTitle, Me.lblVersion, Me.lblCopyright, Me.cmdDonate, Me.cmdOK})
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmAbout"
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.Text = "About"
            Me.ResumeLayout(False)
        End Sub
#End Region

    End Class

End Namespace
