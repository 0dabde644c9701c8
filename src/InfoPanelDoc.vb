Option Explicit On

Imports WeifenLuo.WinFormsUI.Docking
Imports TORTERIO.PlugInLib
Imports TORTERIO.My.Resources

Public Class InfoPanelDoc
    Inherits DockContent
    Implements IInfoPanel

    Public ReadOnly Property TabPages As TabControl.TabPageCollection Implements IInfoPanel.TabPages
        Get
            ' Add-ins change this live collection of tabMain directly.
            Return tabMain.TabPages
        End Get
    End Property

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ' Eigentlich ist diese Zeile nur nötig, weil das DockContent eine Vorschau der Grösse und des Fokus-
        ' Verhaltens macht während de Initialisierungszeit. Es holt das Icon vom Owner nicht
        Me.Icon = Win32.Win32API.IconFromBitmap(Info_32)

    End Sub

    Private Sub InfoPanelDoc_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' This is called when the X button on the form is used, so se just hide the form.
        If e.CloseReason = CloseReason.UserClosing Then
            ' Cancelling keeps the panel and its add-in tabs alive so it can be shown again;
            ' closes not started by the user still go through.
            e.Cancel = True
            Me.Hide()
        End If
    End Sub
End Class
