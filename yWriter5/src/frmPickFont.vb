' Lets the user choose a font name and size, stored under two setting keys given to the
' constructor. On load it fills the size box with even sizes and the name box with the installed
' font families, then shows the stored values or defaults. OK sets Saved and writes both boxes
' back under the same keys; Cancel clears Saved and only hides the form, so the caller checks
' Saved once the dialog is hidden.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Imports SJVars.clsShared

Namespace yWriter5
    Friend Class frmPickFont
        Inherits System.Windows.Forms.Form
        ''' <summary>
        ''' True only after OK, telling the caller whether new values were stored.
        ''' </summary>
        Public Saved As Boolean
        ''' <summary>
        ''' Setting key read at load and written on OK; set by the constructor.
        ''' </summary>
        Private mvarFontNameSettingTitle As String = ""
        Private mvarFontSizeSettingTitle As String = ""

        Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
            Saved = False
            Me.Hide()
            Lorbeto.cDelay.DoEvents()
        End Sub

        ''' <summary>
        ''' The settings are written after the form hides, from whatever text the two boxes hold,
        ''' whether or not it came from the lists.
        ''' </summary>
        Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

            Saved = True

            Me.Hide()
            Lorbeto.cDelay.DoEvents()

            Call SaveCurrentFont()
        End Sub

        Public Sub New(ByVal FontNameSettingTitle As String, ByVal FontSizeSettingTitle As String)

            ' This call is required by the Windows Form Designer.
            InitializeComponent()

            mvarFontNameSettingTitle = FontNameSettingTitle
            mvarFontSizeSettingTitle = FontSizeSettingTitle
        End Sub

        Private Sub frmPickFont_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
            Dim fntLoop As System.Drawing.FontFamily
            Dim iSize As Integer

            ' Each load step has its own Try, so a failure in translation or font setup is logged
            ' and the lists are still filled.
            Try
                Me.Icon = My.Resources.yWriter5_Ico
                If cLang.CurrentLanguage <> "English" Then cLang.TranslateForm(Me)
            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

            Try
                cFormFont.SetFormFont(Me, cSettings.sGet("FormFont", modVariables.DefaultUIFont.Name), cSettings.sGet("UIFontSize", modVariables.DefaultUIFont.Size))
            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

            Try
                cmbFontSize.Items.Clear()
                ' Gives 21 even sizes: 8, 10, 12 up to 48.
                For iSize = 8 To 48 Step 2
                    cmbFontSize.Items.Add(iSize)
                Next iSize
            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

            Try
                cmbFont.Items.Clear()

                For Each fntLoop In System.Drawing.FontFamily.Families
                    cmbFont.Items.Add(fntLoop.Name)
                Next fntLoop
            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

            Try
                ' Falls back to size 10 and Arial when nothing is stored under the key.
                cmbFontSize.Text = cSettings.sGet(mvarFontSizeSettingTitle, "10")
                cmbFont.Text = cSettings.sGet(mvarFontNameSettingTitle, "Arial")
            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

        End Sub

        Private Sub SaveCurrentFont()

            cSettings.sSet(mvarFontSizeSettingTitle, cmbFontSize.Text)
            cSettings.sSet(mvarFontNameSettingTitle, cmbFont.Text)
        End Sub
    End Class
End Namespace
