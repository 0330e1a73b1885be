''' <summary>
''' View > Audio CD with the stand-in drive (a folder of WAV files), and Record in the trial copy.
''' </summary>
Public Class CdAndRecordTests

    ''' <summary>
    ''' Finds the drive's top tree node by the start of its caption; it gives Nothing once the node
    ''' is gone, which the final check relies on.
    ''' </summary>
    Private Shared Function CdNode(ByVal app As Jukebox) As TreeNode
        Return app.Form.TreeView1.Nodes.Cast(Of TreeNode).FirstOrDefault(Function(n) n.Text.StartsWith("Audio CD"))
    End Function

    <Fact>
    Public Sub TheCdDriveListsAndPlaysItsTracksAndNoticesAnEmptiedDisc()
        Dim disc As String = Audio.NewFolder()
        Audio.Tone(Path.Combine(disc, "01.wav"), 3)
        Audio.Tone(Path.Combine(disc, "02.wav"), 62)
        ' The CD drive reads its tracks from this folder, so the two WAV files become tracks 01
        ' and 02; the variable is cleared in Finally.
        Environment.SetEnvironmentVariable("BASS_CD_FOLDER", disc)
        Try
            Using app As New Jukebox()
                Dim cd As TreeNode = CdNode(app)
                Assert.Equal("Audio CD :\ is a stand-in CD drive  [2 tracks on CD]", cd.Text)
                ' Lengths are shown as minutes and seconds, so the 3 s tone shows 0m03s and the 62
                ' s tone shows 1m02s.
                Assert.Equal({"01 - Track01  [0m03s]", "02 - Track02  [1m02s]"}, cd.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
                cd.Nodes(1).Checked = True
                app.Form.btnCrossFade.PerformClick()
                Assert.Equal("[  Virtual Deck 1 - playing  ]", app.Form.GroupBox1.Text)
                Assert.True(app.WaitFor(Function() app.Form.End1.Text <> ""))
                ' Val stops reading at the "m", so only the whole minutes of the remaining time
                ' are compared.
                Assert.InRange(Val(app.Form.End1.Text), 1, 1)    ' 1m0..s left of 1m02s

                app.Form.btnStop.PerformClick()
                ' Emptying the folder acts as taking the disc out: the node must then report no
                ' disc and lose its track nodes.
                File.Delete(Path.Combine(disc, "01.wav"))
                File.Delete(Path.Combine(disc, "02.wav"))
                Assert.True(app.WaitFor(Function() CdNode(app) IsNot Nothing AndAlso CdNode(app).Text.EndsWith("[No disk present]")))
                Assert.Equal(0, CdNode(app).Nodes.Count)

                ' Clicking the menu item again takes the drive's node off the tree.
                app.Form.mnuAudioCD.PerformClick()
                Assert.Null(CdNode(app))
            End Using
        Finally
            Environment.SetEnvironmentVariable("BASS_CD_FOLDER", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub RecordAsksForTheFileAndTheTrialCopyRecordsNothing()
        Using app As New Jukebox()
            ' Set before the click so the file dialog that the menu opens is filled in with this
            ' name.
            app.DialogFile = Path.Combine(Audio.NewFolder(), "mix.wav")
            app.Form.mnuWAV.PerformClick()
            Assert.Equal("WAV - " & app.DialogFile, app.Form.mnuWAV.Text)
            Assert.True(app.Form.btnRecord.Enabled)
            app.Form.btnRecord.PerformClick()
            Assert.StartsWith("Trial version cannot record", app.Messages.Last())
            Assert.False(app.Form.btnRecord.Enabled)
            ' The pump gives any late writing time to happen before the check that no file was
            ' made.
            app.Pump(0.5)
            Assert.False(File.Exists(app.DialogFile))
        End Using
    End Sub

End Class
