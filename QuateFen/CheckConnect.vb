Imports System.ComponentModel

' The USB lock as the main window's BackgroundWorker1 watches it. The lock is a device: it is read
' through LockData.UsbLock, the lock device's stand-in, which reports that no lock is present, so
' state is False after every check.
Namespace CheckConnect

    Public Class CheckUsb

        Private mState As Boolean = False

        ''' <summary>Whether the last check found the lock.</summary>
        Public ReadOnly Property state() As Boolean
            Get
                Return mState
            End Get
        End Property

        ''' <summary>Looks for the lock (run by BackgroundWorker1.DoWork on its thread).</summary>
        Public Sub CheckConnect(ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs)
            mState = LockData.UsbLock.Find()
            If worker.WorkerReportsProgress Then worker.ReportProgress(100, mState)
            e.Result = mState
        End Sub

    End Class

End Namespace
