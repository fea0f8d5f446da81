' Stand-in for the Rebex File Server library (an SFTP/SCP server component; paid, so not used
' here). Only the members DispBatch calls on exit: IsRunning, Stop, Unbind, Keys.Remove and
' LogWriter. It serves no files: nothing in the suite binds or starts the server, so IsRunning
' stays False until something does; Stop and Unbind report to the LogWriter when one is set.
Imports System.Collections.ObjectModel

Namespace Rebex

    ''' <summary>Receives the server's log lines.</summary>
    Public Interface ILogWriter
        Sub Write(ByVal message As String)
    End Interface

End Namespace

Namespace Rebex.Net

    ''' <summary>A server host key (DSS or RSA).</summary>
    Public NotInheritable Class SshPrivateKey
    End Class

End Namespace

Namespace Rebex.Net.Servers

    Public Class FileServer
        Private m_Running As Boolean
        Private ReadOnly m_Keys As New Collection(Of Rebex.Net.SshPrivateKey)

        ''' <summary>The host keys the server offers to clients.</summary>
        Public ReadOnly Property Keys As Collection(Of Rebex.Net.SshPrivateKey)
            Get
                Return m_Keys
            End Get
        End Property

        Public Property LogWriter As Rebex.ILogWriter

        Public ReadOnly Property IsRunning As Boolean
            Get
                Return m_Running
            End Get
        End Property

        Public Sub [Stop]()
            m_Running = False
            If LogWriter IsNot Nothing Then LogWriter.Write("Server stopped.")
        End Sub

        Public Sub Unbind()
            If LogWriter IsNot Nothing Then LogWriter.Write("Server unbound.")
        End Sub
    End Class

End Namespace
