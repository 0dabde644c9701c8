''' <summary>
''' Shows the list of strings that the current XML document's graph returns for windows overlapping
''' the main window handle, and refreshes it every second through a 1000 ms timer started in the
''' constructor after a first fill. Both the Close button and FormClosed stop the timer, and only
''' FormClosed disposes it. Copy joins the latest refreshed m_List with semicolons and puts the
''' result on the clipboard.
''' </summary>
Public Class FOverlappingWindows
    Private m_MainWindowHandle As IntPtr
    Private m_ControlHandle As IntPtr
    Private m_List As List(Of String) = New List(Of String)()
    Private WithEvents m_Timer As Timer = New Timer()

    Public Sub New(mainWindowHandle As IntPtr, controlHandle As IntPtr)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_MainWindowHandle = mainWindowHandle
        m_ControlHandle = controlHandle
        FillList()
        m_Timer.Interval = 1000
        m_Timer.Start()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        m_Timer.Stop()
        Close()
    End Sub

    Private Sub FOverlappingWindows_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        m_Timer.Stop()
        m_Timer.Dispose()
    End Sub

    Private Sub m_Timer_Tick(sender As Object, e As EventArgs) Handles m_Timer.Tick
        FillList()
    End Sub

    Private Sub FillList()
        m_List = XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.GetOverlappingWindows(m_MainWindowHandle)
        ListBox1.DataSource = m_List
    End Sub

    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click
        Utilites.Clipboard.SetText(Join(m_List.ToArray(), ";"))
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
    End Sub
End Class
