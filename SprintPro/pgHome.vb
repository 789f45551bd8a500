' Home page that, once loaded, requires app settings, paints its top and bottom panels in the
' active theme's secondary colour, decodes the stored license key, then loads the welcome text.
Imports Renriren.Controls

Public Class pgHome
    Inherits Renriren.Controls.Page

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DoubleBuffered = True

    End Sub
    Private Sub pgHome_Load(sender As Object, e As EventArgs) Handles Me.Load
        Init()
    End Sub

    Public Overrides Sub Init()
        ' Checked first because the license step below reads AppSettings.
        If AppSettings Is Nothing Then
            Throw New NullReferenceException
        End If

        pnlTop.BackColor = ActiveColourTheme.Secondary
        pnlBottom.BackColor = ActiveColourTheme.Secondary

        AppLicenseManager.DecodeKey(AppSettings.LicenseKey)

        InitStrings()
    End Sub

    Public Overrides Sub InitStrings()
        MyBase.InitStrings()

        ' Suffix is the product name and version, plus " Beta" when MainForm.Beta is set.
        AppGlobalsModule.LoadStr(lblWelcome, "WelcomeTo", "", " " & My.Application.Info.ProductName & " " & Application.ProductVersion & If(MainForm.Beta, " Beta", ""))

    End Sub


End Class
