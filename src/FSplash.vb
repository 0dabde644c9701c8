Imports System.IO

Public NotInheritable Class FSplash

    Public ReadOnly Property InfoLabel() As Windows.Forms.Label
        Get
            Return lblInfo
        End Get
    End Property

    Public ReadOnly Property InfoProgress() As Windows.Forms.ProgressBar
        Get
            Return prgInfo
        End Get
    End Property

    Private Delegate Sub InfoUpdateHandler()
    ''' <summary>
    ''' Field initializers run before the constructor body, so these paths are set when New loads
    ''' the text and picture.
    ''' </summary>
    Private m_StartupPath As String = Path.Combine(PlugInLib.PlugInManager.AppDataPath, "startup")
    Private m_TxtPath As String = Path.Combine(m_StartupPath, "text.txt")
    Private m_TrkPath As String = Path.Combine(m_StartupPath, "transkey.txt")
    Private m_InfoUpdate As InfoUpdateHandler = New InfoUpdateHandler(AddressOf UpdateInfoDelegate)

    Private m_InfoText As String
    Private m_InfoProgress As Integer

    Public Sub UpdateInfo(ByVal InfoText As String, ByVal Progress As Integer)
        m_InfoText = InfoText
        m_InfoProgress = Progress

        If InvokeRequired Then
            ' Invoke blocks until the UI thread has applied the update; BringToFront runs only on
            ' the same-thread branch.
            Invoke(m_InfoUpdate)
        Else
            m_InfoUpdate.Invoke()
            BringToFront()
        End If
    End Sub

    Private Sub UpdateInfoDelegate()
        If Not m_InfoText = String.Empty Then
            If Not lblInfo.Visible Then
                lblInfo.Visible = True
                prgInfo.Visible = True
            End If
            lblInfo.Text = m_InfoText
            ' A value outside the bar's Minimum to Maximum range throws
            ' ArgumentOutOfRangeException.
            prgInfo.Value = m_InfoProgress
        Else
            lblInfo.Visible = False
            prgInfo.Visible = False
        End If
    End Sub

    Private Sub Load_Text()
        Me.lblText.Text = File.ReadAllText(m_TxtPath)
    End Sub

    Private Sub Load_Picture()
        Try
            If Directory.Exists(m_StartupPath) Then
                Dim di As New DirectoryInfo(m_StartupPath)
                ' The first match of bild.* is used whatever its extension. Any failure is
                ' swallowed and the picture stays unchanged.
                Dim fi() As FileInfo = di.GetFiles("bild.*")
                If fi.Length > 0 Then
                    If File.Exists(fi(0).FullName) Then
                        Me.picBild.Image = Image.FromFile(fi(0).FullName)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Load_Rgb()
        Try
            If File.Exists(m_TrkPath) Then
                ' Expects "R,G,B", e.g. "255,0,255". Missing or non-numeric parts throw, the error
                ' is swallowed, and the TransparencyKey stays as it was.
                Dim Content() As String = Split(File.ReadAllText(m_TrkPath), ",")
                Me.TransparencyKey = Color.FromArgb(CInt(Content(0)), CInt(Content(1)), CInt(Content(2)))
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub New()
        InitializeComponent()

        ' The label's designer text is the format string, with {0} for the major and {1} for the
        ' minor version.
        Me.Version.Text = String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
        Me.Copyright.Text = My.Application.Info.Copyright

        If File.Exists(m_TxtPath) Then Load_Text()
        Load_Picture()
    End Sub


    Private Sub FSplash_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    End Sub

End Class
