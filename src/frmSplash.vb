' Shows a splash picture whose name comes from a SPLASH= line in Settings.ini, and records any
' click or mouse press in bCloseSplash. On load it reads Settings.ini from the program folder,
' strips surrounding quotes from each line and stops at the first SPLASH= line. It keeps that
' line's lowercased name only if the file exists under GIFs. Only punk.gif gets its own position;
' any other outcome shows mc.gif. The handlers here only set the flag and never close the form.
Partial Public Class frmSplash

    Public sImage As String = ""
    Public pb As New PictureBox
    ''' <summary>
    ''' Set by a click or mouse press on the form or on Label1 to Label3, and never reset in this
    ''' class.
    ''' </summary>
    Public bCloseSplash As Boolean = False
    Public bTrialVersion As Boolean = True

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sIniFileName As String
        Dim sRecord As String

        pb.BackColor = Color.Transparent
        pb.Size = New Size(500, 600)

        sIniFileName = AppDomain.CurrentDomain.BaseDirectory & "Settings.ini"
        If Len(Dir$(sIniFileName)) > 0 Then
            FileOpen(2, sIniFileName, OpenMode.Input, OpenAccess.Read)
            Do While Not EOF(2)
                sRecord = LineInput(2)
                ' Example: the line "SPLASH=Punk.GIF" in quotes loses its quotes here, then
                ' becomes punk.gif after Mid from position 8 and LCase.
                If Strings.Left(sRecord, 1) = """" Then sRecord = Mid(sRecord, 2)
                If Strings.Right(sRecord, 1) = """" Then sRecord = Strings.Left(sRecord, Len(sRecord) - 1)
                If Strings.Left(sRecord, 7) = "SPLASH=" Then
                    sRecord = LCase(Mid$(sRecord, 8))
                    If Len(sRecord) >= 0 Then
                        ' The name is kept only if that file exists under GIFs in the program
                        ' folder.
                        If Len(Dir$(AppDomain.CurrentDomain.BaseDirectory & "GIFs\" & sRecord)) > 0 Then
                            sImage = sRecord
                        End If
                    End If
                    ' Only the first SPLASH= line counts, even when its file is missing.
                    Exit Do
                End If
            Loop
            FileClose(2)
        End If

        ' The comparison is case-sensitive, which is why the name was lowercased above.
        If sImage = "punk.gif" Then
            'add small gif
            pb.Location = New Point(2, 60)
            pb.Image = New Bitmap(AppDomain.CurrentDomain.BaseDirectory & "GIFs/punk.gif")
        Else
            sImage = "mc.gif"
            'add small gif
            pb.Location = New Point(30, 25)
            pb.Image = New Bitmap(AppDomain.CurrentDomain.BaseDirectory & "GIFs/mc.gif")
        End If
        Me.Controls.Add(pb)

    End Sub

    Private Sub frmSplash_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        bCloseSplash = True
    End Sub

    ''' <summary>
    ''' MouseDown fires as the button is pressed, so a press alone sets the flag even without a full
    ''' click.
    ''' </summary>
    Private Sub frmSplash_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        bCloseSplash = True
    End Sub

    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click
        bCloseSplash = True
    End Sub

    Private Sub Label2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.Click
        bCloseSplash = True
    End Sub

    Private Sub Label3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.Click
        bCloseSplash = True
    End Sub
End Class
