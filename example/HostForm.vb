' The example host, and the start: the host program can't be had here, so this window does its
' part for the RecurringEmailProp panel and no more. It makes the panel by its ProgId, hands it an
' engine that holds the Outlook stand-in's Application, shows the hot help that the panel sends,
' and has an Apply button, enabled while the panel is dirty.

''' <summary>
''' The host's engine: it hands the panel the Outlook application.
''' </summary>
Public Class Engine
    Implements ElnetoInterfaceEngine.IEngineAPI

    Private ReadOnly m_olApp As Microsoft.Office.Interop.Outlook.Application

    Public Sub New(ByVal olApp As Microsoft.Office.Interop.Outlook.Application)
        m_olApp = olApp
    End Sub

    Public ReadOnly Property olApp() As Microsoft.Office.Interop.Outlook.Application Implements ElnetoInterfaceEngine.IEngineAPI.olApp
        Get
            Return m_olApp
        End Get
    End Property
End Class

''' <summary>
''' The host object that the panel calls late-bound (engine, OutlookApplication, OnStatusChange,
''' SetHotHelp), and the window that holds the panel.
''' </summary>
Public Class HostForm
    Inherits Form

    Public ReadOnly Property OutlookApplication As New Microsoft.Office.Interop.Outlook.Application()
    Public ReadOnly Property engine As ElnetoInterfaceEngine.IEngineAPI
    Public ReadOnly Property Panel As ElnetoInterfaceEngine.IModulePropAPI = CreateObject("UC1_NET.UC1")
    Public ReadOnly HotHelp As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}
    Public WithEvents ApplyButton As New Button With {.Text = "&Apply", .Dock = DockStyle.Right, .Enabled = False}

    Public Sub New()
        Dim bottom As New Panel With {.Dock = DockStyle.Bottom, .Height = 40}
        Dim panelControl As Control = Panel

        engine = New Engine(OutlookApplication)
        Text = "Recurring Email"
        ClientSize = New Size(480, 440)
        panelControl.Dock = DockStyle.Fill
        bottom.Controls.Add(HotHelp)
        bottom.Controls.Add(ApplyButton)
        Controls.Add(panelControl)
        Controls.Add(bottom)
    End Sub

    Private Sub HostForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Panel.SetHost(Me)
    End Sub

    Public Sub OnStatusChange()
        ApplyButton.Enabled = Panel.Dirty
    End Sub

    Public Sub SetHotHelp(ByVal text As String, ByVal errorState As String)
        HotHelp.Text = text
    End Sub

    Private Sub ApplyButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ApplyButton.Click
        Panel.Apply()
        OnStatusChange()
    End Sub
End Class

Module Program
    Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New HostForm())
    End Sub
End Module
