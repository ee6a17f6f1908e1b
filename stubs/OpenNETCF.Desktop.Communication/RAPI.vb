' Stand-in for OpenNETCF.Desktop.Communication, the outside library that reaches a Windows Mobile
' device through ActiveSync's RAPI. Here the device is a folder of this machine, named by the
' environment variable RAPI_DEVICE_FOLDER: device paths such as "\My Documents\Flash-Cards\x.flcd"
' map into it, and the device is present when that folder exists.
Imports System.Collections.Generic
Imports System.IO

Namespace OpenNETCF.Desktop.Communication

    Public Class RAPI

        Dim m_Connected As Boolean = False

        Public ReadOnly Property DevicePresent() As Boolean
            Get
                Return DeviceRoot() <> "" AndAlso Directory.Exists(DeviceRoot())
            End Get
        End Property

        Public ReadOnly Property Connected() As Boolean
            Get
                Return m_Connected AndAlso DevicePresent
            End Get
        End Property

        Public Sub Connect(ByVal WaitForInit As Boolean)
            If Not DevicePresent Then Throw New IOException("No device is connected.")
            m_Connected = True
        End Sub

        ''' <summary>
        ''' Lists the files that match the last part of a device path such as "\Folder\*.flcd". A
        ''' missing folder throws, as on a device.
        ''' </summary>
        Public Function EnumFiles(ByVal FileName As String) As FileList
            Dim Local As String = ToLocal(FileName)
            Dim List As New FileList
            For Each Found As String In Directory.GetFiles(Path.GetDirectoryName(Local), Path.GetFileName(Local))
                List.Add(New FileInformation(Path.GetFileName(Found)))
            Next
            Return List
        End Function

        Public Function DeviceFileExists(ByVal RemoteFileName As String) As Boolean
            Return File.Exists(ToLocal(RemoteFileName))
        End Function

        Public Sub CopyFileToDevice(ByVal LocalFileName As String, ByVal RemoteFileName As String, ByVal Overwrite As Boolean)
            File.Copy(LocalFileName, ToLocal(RemoteFileName), Overwrite)
        End Sub

        Public Sub CopyFileFromDevice(ByVal LocalFileName As String, ByVal RemoteFileName As String, ByVal Overwrite As Boolean)
            File.Copy(ToLocal(RemoteFileName), LocalFileName, Overwrite)
        End Sub

        Private Shared Function DeviceRoot() As String
            Return Convert.ToString(Environment.GetEnvironmentVariable("RAPI_DEVICE_FOLDER"))
        End Function

        Private Function ToLocal(ByVal RemoteFileName As String) As String
            If Not Connected Then Throw New IOException("The device is not connected.")
            Return Path.Combine(DeviceRoot(), RemoteFileName.Replace("\"c, Path.DirectorySeparatorChar).TrimStart(Path.DirectorySeparatorChar))
        End Function

    End Class

    Public Class FileList
        Inherits List(Of FileInformation)
    End Class

    Public Class FileInformation

        Public ReadOnly FileName As String

        Public Sub New(ByVal FileName As String)
            Me.FileName = FileName
        End Sub

    End Class

End Namespace
