' Settings dialog built on an about box. On load it fills the version labels from assembly info,
' then copies Form1's shared voice tone, volume, mode flags and audio output index into trackbars,
' check boxes and a list of SAPI audio outputs. Only the OK button writes the controls back to
' those fields before closing, so closing any other way discards the edits.
Imports System.IO
Imports SpeechLib
Imports System.Runtime.InteropServices


Partial Public NotInheritable Class AboutBox1
    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' タイトルの設定
        Dim applicationTitle As String
        ' Falls back to the assembly name without extension when no title is set.
        If My.Application.Info.Title <> "" Then
            applicationTitle = My.Application.Info.Title
        Else
            applicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("バージョン情報 {0}", My.Application.Info.ProductName)
        Me.LabelProductName.Text = applicationTitle
        Me.LabelVersion.Text = String.Format("バージョン {0}", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.TextBoxDescription.Text = My.Application.Info.Description

        TrackBar_Tone.Value = Form1.gVoiceTone
        TrackBar_Vol.Value = Form1.gVoiceVol

        ' チェックボックスの設定

        CheckBox_Crlf.Checked = False
        CheckBox_XML.Checked = False
        CheckBox_Kigou.Checked = False
        CheckBox_Kuten.Checked = False
        CheckBox_Minimize.Checked = False

        ' Each box is cleared first, so it ends up checked exactly when its Form1 flag is True.
        If Form1.gCrlfMode = True Then
            CheckBox_Crlf.Checked = True
        End If
        If Form1.gXmlMode = True Then
            CheckBox_XML.Checked = True
        End If
        If Form1.gSpeakPunc = True Then
            CheckBox_Kigou.Checked = True
        End If
        If Form1.gKuten = True Then
            CheckBox_Kuten.Checked = True
        End If
        ' CheckBox_Kuten is usable only while CheckBox_Kigou is checked, the same rule its handler
        ' applies. Setting Checked above raises that handler only if the value changes, so the
        ' state is set here explicitly.
        If Form1.gSpeakPunc = True Then
            CheckBox_Kuten.Enabled = True
        Else
            CheckBox_Kuten.Enabled = False
        End If

        If Form1.gMinimized = True Then
            CheckBox_Minimize.Checked = True
        End If

        ' 音声出力先
        Dim Voice As New SpVoiceClass

        Dim o As Object

        ' オーディオ出力先を発見した場合
        If Voice.GetAudioOutputs("", "").Count > 0 Then
            For Each o In Voice.GetAudioOutputs("", "")
                ComboBox1.Items.Add(o.GetDescription())
            Next
        Else
            ComboBox1.Items.Add("no audio output")
            ComboBox1.Enabled = False
        End If

        ' Selects the output saved on the last OK; 0, the first item, until one is saved.
        ComboBox1.SelectedIndex = Form1.gAudioOutput

    End Sub

    Private Sub CheckBox_Kigou_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Kigou.CheckedChanged
        If CheckBox_Kigou.Checked = True Then
            CheckBox_Kuten.Enabled = True
        Else
            CheckBox_Kuten.Enabled = False
        End If
    End Sub

    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click
        ' クリップボードリーダー本体に設定を反映
        Form1.gVoiceTone = TrackBar_Tone.Value
        Form1.gVoiceVol = TrackBar_Vol.Value

        Form1.gCrlfMode = CheckBox_Crlf.Checked
        Form1.gXmlMode = CheckBox_XML.Checked
        Form1.gSpeakPunc = CheckBox_Kigou.Checked
        Form1.gKuten = CheckBox_Kuten.Checked
        Form1.gMinimized = CheckBox_Minimize.Checked
        ' The position, not the description, is saved. It maps to the same device only while
        ' enumeration order stays unchanged; with no outputs it is 0, the placeholder.
        Form1.gAudioOutput = ComboBox1.SelectedIndex

        ' フォームを閉じる
        Me.Close()

    End Sub
End Class
