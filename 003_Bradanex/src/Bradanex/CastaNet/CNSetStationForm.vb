' Fills the settings form once, at construction, from a station and its saved settings; the delete
' button then edits only the form's own stream URL list. The URL list shows the station's current
' URL first, then each comma-separated saved URL that differs from it.
Namespace Bradanex.CastaNet
Public Class CNSetStationForm
    Private eStation As ICNStation
    Private eSsi As CNSaveStationInit
    Public Sub New(ByVal station As ICNStation, ByVal ssi As CNSaveStationInit)
        Me.InitializeComponent()
        Me.eStation = station
        Me.eSsi = ssi
        ' SetControls reads both fields, so they must be set before this call.
        Me.SetControls()
    End Sub

#Region "画面イベント処理"
    Private Sub eBtn_StreamUrl_Del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eBtn_StreamUrl_Del.Click
        Dim url As String = eCmb_StreamUrl.Text
        If String.IsNullOrEmpty(url) Then Return

        Dim msg As String = "登録されていません。"
        Dim ico As MessageBoxIcon = MessageBoxIcon.Exclamation
        ' Only a URL already in the list asks for confirmation; unlisted typed text goes straight
        ' to the not-registered message.
        If eCmb_StreamUrl.Items.IndexOf(url) >= 0 Then
            Dim ans As DialogResult = MessageBox.Show("削除してよろしいですか？", "ストリームURL 削除", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' Answering No returns without any message.
            If ans <> Windows.Forms.DialogResult.Yes Then Return

            eCmb_StreamUrl.Items.Remove(url)
            eCmb_StreamUrl.Text = String.Empty

            msg = "削除しました。"
            ico = MessageBoxIcon.Asterisk

        End If
        MessageBox.Show(msg, "ストリームURL 削除", MessageBoxButtons.OK, ico)

    End Sub

#End Region

    Private Sub SetControls()
        Me.Text = Me.eStation.DispName & " 設定"

        Me.eTbx_StationName.Text = Me.eStation.DispName
        Me.eCmb_TimeDiff.Text = Me.eStation.TimeDiff.ToString()

        Dim su As String = Me.eStation.StreamUrl
        Me.eCmb_StreamUrl.Items.Add(su)
        ' For saved "a,b" where a is the current URL, only b is added; an empty saved string still
        ' yields one empty entry.
        Dim urls() As String = Me.eSsi.Ope_StreamUrl.Split(","c)
        For Each url As String In urls
            If url <> su Then
                Me.eCmb_StreamUrl.Items.Add(url)
            End If
        Next
        ' Index 0 is always the station's current URL.
        Me.eCmb_StreamUrl.SelectedIndex = 0

        Me.eChk_MmsPri.Checked = Me.eSsi.Ope_MmsPri

        Me.eTbx_StationInfo.Text = Me.eStation.DispInfo

        Me.eTtp_MmsPri.SetToolTip(Me.eLbl_MmsPri, CNConst.TTP_HINT_MMSPRI)
        Me.eTtp_MmsPri.SetToolTip(Me.eChk_MmsPri, CNConst.TTP_HINT_MMSPRI)

    End Sub

End Class
End Namespace
