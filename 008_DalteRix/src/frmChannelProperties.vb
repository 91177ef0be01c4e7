' Edits one channel's settings in a form that is hidden rather than closed, so each instance is
' reused. Update replaces blank or non-numeric fields with fixed fallbacks and then raises
' ChannelUpdated, so handlers read the text boxes after they are filled in.
Imports RalleLor
Imports System.Windows.Forms
Imports System.ComponentModel


Public Class frmChannelProperties
    Inherits System.Windows.Forms.Form
#Region "Form and Constructor"
    Public OwningForm As System.Windows.Forms.Form
    ''' <summary>
    ''' The event carries no data, so handlers must read this form's text boxes.
    ''' </summary>
    Public Event ChannelUpdated()
    Private Sub frmChannelProperties_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Cancelling the close keeps the instance and its field values for the next Show.
        e.Cancel = True
        Me.Hide()

    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Hide()
    End Sub
    Private Sub buttonUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonUpdate.Click
        If Me.txtFriendlyName.Text = "" Then
            Me.txtFriendlyName.Text = "Channel"
        End If
        If Me.txtVideoFormat.Text = "" Then
            Me.txtVideoFormat.Text = "None"
        End If
        ' IsNumeric("") is False, so the blank test is redundant but harmless; "abc" becomes "1".
        If Me.txtCountryCode.Text = "" Or Not IsNumeric(Me.txtCountryCode.Text) Then
            Me.txtCountryCode.Text = "1"
        End If
        If Me.txtChannel.Text = "" Or Not IsNumeric(Me.txtChannel.Text) Then
            Me.txtChannel.Text = "10"
        End If
        If Me.txtBandWidth.Text = "" Or Not IsNumeric(Me.txtBandWidth.Text) Then
            Me.txtBandWidth.Text = "7"
        End If
        If Me.txtFrequency.Text = "" Or Not IsNumeric(Me.txtFrequency.Text) Then
            Me.txtFrequency.Text = "226500"
        End If
        If Me.txtONID.Text = "" Or Not IsNumeric(Me.txtONID.Text) Then
            Me.txtONID.Text = "-1"
        End If
        If Me.txtSID.Text = "" Or Not IsNumeric(Me.txtSID.Text) Then
            Me.txtSID.Text = "-1"
        End If
        If Me.txtTSID.Text = "" Or Not IsNumeric(Me.txtTSID.Text) Then
            Me.txtTSID.Text = "-1"
        End If
        ' Raised before Hide, after every field has been normalized.
        RaiseEvent ChannelUpdated()
        Me.Hide()
    End Sub
    Private Sub frmChannelProperties_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Because closing only hides the form, Load and this text loading run once per instance.
        Dim lo As New clsLocallization
        lo.LoadTextFromResource(Me)
    End Sub
#End Region
#Region "homemade events"


#End Region

End Class
