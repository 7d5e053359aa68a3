''' <summary>
''' Fills the window with a splash image from the application's folder and turns taps into either
''' closing the form or launching an executable from that folder. A launching tap sets blnLaunching,
''' then pumps messages for ten seconds before closing, so taps arriving meanwhile re-enter the
''' mouse handler and the flag drops them.
''' </summary>
Public Class Form1

    Private blnLaunching As Boolean

    Private Function GetAppPath() As String
        ' Folder of the executing assembly's first module; both the splash image and the
        ' executable are looked up there.
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().GetModules()(0).FullyQualifiedName)
    End Function

    Private Sub StartNewApp(ByVal strEXE As String)
        Dim st As New ProcessStartInfo
        st.FileName = strEXE
        st.Arguments = ""

        Try
            ' Exceptions from the start are discarded, so the caller carries on as if it launched.
            Process.Start(st)
        Catch

        End Try
    End Sub


    Public Shared Sub pauseForSecs(ByVal dSecs As Double)
        Dim startTime As DateTime
        Dim endTime As DateTime
        Dim span As System.TimeSpan

        ' Below one second there is no wait: 0.5 pumps messages once and returns.
        If dSecs < 1 Then
            Application.DoEvents()
            Exit Sub
        End If
        startTime = DateTime.Now
        Do
            Application.DoEvents()
            endTime = DateTime.Now
            span = endTime.Subtract(startTime)
        Loop While span.TotalSeconds < dSecs
    End Sub


    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        picSplash.Dock = DockStyle.Fill
        If Me.Width <= 320 Then
            picSplash.SizeMode = PictureBoxSizeMode.StretchImage
        End If
        Dim strImage As String = System.IO.Path.Combine(GetAppPath(), "StartupSplash.jpg")

        If System.IO.File.Exists(strImage) Then
            picSplash.Image = New Bitmap(strImage)
        End If

    End Sub

    Private Sub picSplash_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picSplash.MouseDown
        ' Taps during the wait after a launch tap are ignored: they neither launch again nor close the form
        ' from inside the wait's message pump.
        If blnLaunching Then Exit Sub
        ' On a 240x320 form, a tap at (100, 50) closes; (30, 50) launches.
        If e.X > (Me.Width / 4) AndAlso e.Y < (Me.Height / 4) Then
            Me.Close()
        Else
            blnLaunching = True
            Dim strEXE As String = System.IO.Path.Combine(GetAppPath(), "k-mobile.exe")
            If System.IO.File.Exists(strEXE) Then
                StartNewApp(strEXE)
            End If
            Me.lblStarting.Visible = True
            pauseForSecs(10)
            Me.Close()

        End If
    End Sub

    Private Sub picSplash_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picSplash.Click

    End Sub
End Class
