' Stands in for the Infragistics controls' shared types of namespace Infragistics.Shared (the
' property-change notification that settings objects raise), which can't be had here.
Namespace Infragistics.Shared

    ''' <summary>
    ''' Tells which object's property changed; Trigger is the change on a sub-object that caused
    ''' this one, if any.
    ''' </summary>
    Public Class PropChangeInfo
        Private ReadOnly mSource As Object
        Private ReadOnly mPropId As Object
        Private ReadOnly mTrigger As PropChangeInfo

        Public Sub New(ByVal source As Object, ByVal propId As Object, ByVal trigger As PropChangeInfo)
            mSource = source
            mPropId = propId
            mTrigger = trigger
        End Sub

        Public ReadOnly Property Source() As Object
            Get
                Return mSource
            End Get
        End Property

        Friend ReadOnly Property PropId() As Object
            Get
                Return mPropId
            End Get
        End Property

        Friend ReadOnly Property Trigger() As PropChangeInfo
            Get
                Return mTrigger
            End Get
        End Property

        ''' <summary>
        ''' Walks down the trigger chain to the first change whose PropId equals propId; with
        ''' Nothing, returns the original change at the bottom of the chain.
        ''' </summary>
        Public Function FindTrigger(ByVal propId As Object) As PropChangeInfo
            Dim info As PropChangeInfo = Me
            Do
                If propId IsNot Nothing AndAlso Object.Equals(info.mPropId, propId) Then Return info
                If info.mTrigger Is Nothing Then Exit Do
                info = info.mTrigger
            Loop
            If propId Is Nothing Then Return info
            Return Nothing
        End Function
    End Class

    Public Delegate Sub SubObjectPropChangeEventHandler(ByVal propChange As PropChangeInfo)

End Namespace
