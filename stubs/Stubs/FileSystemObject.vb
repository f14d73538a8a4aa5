' Stand-in for the COM Scripting.FileSystemObject: CreateObject("Scripting.FileSystemObject") finds
' this class by its ProgId. Only GetDrive(path).IsReady, which the program calls.
Imports System.Runtime.InteropServices

Namespace Scripting

    <ProgId("Scripting.FileSystemObject")> Public Class FileSystemObject

        Public Function GetDrive(ByVal path As String) As Drive
            Return New Drive(path)
        End Function

    End Class

    Public Class Drive
        Private m_path As String

        Public Sub New(ByVal path As String)
            m_path = path
        End Sub

        ''' <summary>A drive is ready when its root can be read.</summary>
        Public ReadOnly Property IsReady() As Boolean
            Get
                Return System.IO.Directory.Exists(m_path & "\")
            End Get
        End Property
    End Class

End Namespace
