' Splash control showing localized news text plus a status label and progress bar. The constructor
' builds a formatted TextBlock from four resource strings and moves its inlines into txtInfo.
' UpdateInfo may be called from any thread: it stores text and progress in shared fields and
' applies them on the dispatcher thread through UpdateInfoDelegate, which hides label and bar when
' the text is empty. On Loaded the control lets pending dispatcher work run.
Imports System.Windows.Threading
Imports System.Windows.Markup
Imports System.Windows.Documents

Public Class ucSplash
    Private Delegate Sub InfoUpdateHandler()
    ''' <summary>
    ''' Created once and reused by both paths in UpdateInfo.
    ''' </summary>
    Private m_InfoUpdate As New InfoUpdateHandler(AddressOf UpdateInfoDelegate)
    ''' <summary>
    ''' Passes values from UpdateInfo to UpdateInfoDelegate; only the most recently stored pair is
    ''' shown.
    ''' </summary>
    Private m_InfoText As String
    Private m_InfoProgress As Integer

    Public ReadOnly Property InfoLabel As System.Windows.Controls.Label
        Get
            Return lInfo
        End Get
    End Property
    Public ReadOnly Property InfoProgress As System.Windows.Controls.ProgressBar
        Get
            Return pbLoad
        End Get
    End Property

    Sub New()
        InitializeComponent()

        ' s1, the title and s2 fill three bold Runs on the first line, with the title in blue; s3
        ' follows after a LineBreak.
        Dim s1 As Object = Localization.ResourceManager.Instance.GetResource("Forms.ucSplash.TextBlock$NewsModuleText1")
        Dim s2 As Object = Localization.ResourceManager.Instance.GetResource("Forms.ucSplash.TextBlock$NewsModuleText2")
        Dim s3 As Object = Localization.ResourceManager.Instance.GetResource("Forms.ucSplash.TextBlock$NewsModuleText3")
        Dim title = String.Format("&#160;{0}&#160;", Localization.ResourceManager.Instance.GetResource("Forms.ucSplash.TextBlock$NewsModuleTitle"))
        ' Resource values go into the markup unescaped, so a value containing "<" or "&" makes
        ' Parse throw; the catch then logs and leaves the designer text. The XAML parser turns the
        ' &#160; entities into non-breaking spaces.
        Dim text = String.Format("<TextBlock xmlns='http://schemas.microsoft.com/winfx/2006/xaml/presentation' Margin='5' Foreground='#231F20' FontFamily='Arial' VerticalAlignment='Center' LineHeight='20'><Run FontWeight='Bold'>{0}</Run><Run FontWeight='Bold' Foreground='#1F79FF'>{1}</Run><Run FontWeight='Bold'>{2}</Run><LineBreak /><Run>{3}</Run></TextBlock>", s1, title, s2, s3)
        If text <> String.Empty Then
            Try
                ' The cast holds because the root element of the template is a TextBlock.
                Dim tb = DirectCast(XamlReader.Parse(text), System.Windows.Controls.TextBlock)
                txtInfo.Inlines.Clear()
                txtInfo.Inlines.AddRange(tb.Inlines.AsEnumerable.ToArray())
            Catch ex As Exception
                LogHandler.LogError(GetType(ucSplash), "Splashscreen localization error.", ex)
            End Try
        End If
    End Sub

    ' ############### MEMBER-METHODE ##################
    Private Sub UpdateUI()
        ' Invoking an empty delegate synchronously at Background priority returns only after the
        ' dispatcher has handled queued higher-priority work such as layout and rendering.
        Dispatcher.Invoke(DispatcherPriority.Background, New System.Threading.ThreadStart(Sub()
                                                                                          End Sub))
    End Sub

    ' ############### MEMBER-METHODE ##################
    Public Sub UpdateInfo(ByVal InfoText As String, ByVal Progress As Integer)
        m_InfoText = InfoText
        m_InfoProgress = Progress
        ' Off the UI thread the update is marshalled with a blocking Invoke; Activate is called
        ' only on the UI-thread path.
        If Dispatcher.CheckAccess = False Then
            Dispatcher.Invoke(m_InfoUpdate)
        Else
            m_InfoUpdate.Invoke()
            Activate()
        End If
    End Sub

    ' ############### MEMBER-METHODE ##################
    Private Sub UpdateInfoDelegate()
        ' In VB a Nothing string compares equal to String.Empty, so Nothing also hides the label
        ' and bar.
        If m_InfoText <> String.Empty Then
            ' After a hide, label and bar become visible again as soon as non-empty text arrives.
            If lInfo.IsVisible = False Then
                lInfo.Visibility = Windows.Visibility.Visible
                pbLoad.Visibility = Windows.Visibility.Visible
            End If

            lInfo.Content = m_InfoText
            pbLoad.Value = m_InfoProgress
        Else
            lInfo.Visibility = Windows.Visibility.Hidden
            pbLoad.Visibility = Windows.Visibility.Hidden
        End If
    End Sub

    ''' <summary>
    ''' Runs UpdateUI once the control is loaded, so its first layout and render are processed
    ''' before other waiting background work.
    ''' </summary>
    Private Sub ucSplash_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        UpdateUI()
    End Sub
End Class
