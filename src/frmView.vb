''' <summary>
''' Shows account details that another form places in the public fields, copying them into labels
''' each time the window is activated; the tariff link opens the stored URL, Close hides the window,
''' and Settings reuses the main form's settings handler.
''' </summary>
Public Class frmView

    Public bal As String
    Public NumAcc As String
    Public Min As Double
    Public Tarif As String
    Public FIO As String
    Public UrlTar As String
    Public lastUpdate As String

    ''' <summary>
    ''' Activated fires on every return to focus, so the labels always show the fields' current
    ''' values.
    ''' </summary>
    Private Sub frmView_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        'основные данные
        Me.lblBalance.Text = bal + " грн."
        ' Min.ToString uses the current culture, so the decimal separator may vary.
        Me.lblMin.Text = Min.ToString + " грн."
        Me.lblNumAcc.Text = NumAcc
        Me.lblFIO.Text = FIO
        Me.llbTarif.Text = Tarif
        Me.lblLastUp.Text = lastUpdate

    End Sub

    Private Sub llbTarif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llbTarif.Click
        Process.Start(UrlTar)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Hiding keeps this instance and its fields for the next showing.
        Me.Visible = False
    End Sub

    Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        ' Both sender and event arguments are passed as Nothing.
        My.Forms.frmMain.cmsSettings_Click(Nothing, Nothing)
    End Sub
End Class
