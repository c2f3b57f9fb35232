' Stand-in for the Windows BITS service.
Namespace Global.Microsoft.Msdn.Samples.BITS
Public Enum JobState
    Transferring
    TransferredState
End Enum
Public Class JobProgress
    Public BytesTransferred, BytesTotal As Long
End Class
Public Class JobCollection
    Inherits List(Of Job)
End Class
Public Class Job
    Inherits JobProgress
    Public DisplayName, Owner As String, Listing As JobCollection
    Public Function Progress() As JobProgress
        ' Each call moves 1024 bytes, capped at BytesTotal, whereas the real service transfers in
        ' the background and not when progress is read.
        BytesTransferred = Math.Min(BytesTransferred + 1024, BytesTotal)
        Return Me
    End Function
    Public Function GetOwnerName() As String
        Return Owner
    End Function
    Public Function State() As JobState
        Return If(BytesTransferred = BytesTotal, JobState.TransferredState, JobState.Transferring)
    End Function
    Public Sub Complete()
        Listing.Remove(Me)
    End Sub
End Class
Public Class Manager
    ReadOnly Jobs As New JobCollection
    Sub New()
        For Each entry In (Environ("BITS_JOBS") & "").Split(";"c, StringSplitOptions.RemoveEmptyEntries)
            Dim f = entry.Split(","c)
            Jobs.Add(New Job With {.DisplayName = f(0), .BytesTransferred = f(1), .BytesTotal = f(2), .Owner = f(3), .Listing = Jobs})
        Next
    End Sub
    ' A snapshot, as Complete() only leaves the service's list.
    Public Function GetListofJobs() As JobCollection
        Dim copy As New JobCollection
        copy.AddRange(Jobs)
        Return copy
    End Function
End Class
End Namespace
