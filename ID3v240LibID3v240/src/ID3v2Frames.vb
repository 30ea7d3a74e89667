''' <summary>
''' The frames of a tag, in file order. Each frame added knows this collection, so its Remove
''' takes it out.
''' </summary>
Public Class ID3v2Frames
    Inherits ObjectModel.Collection(Of ID3v2Frame)

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As ID3v2Frame)
        MyBase.InsertItem(index, item)
        item._ID3v2Frames = Me
    End Sub

    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        Me(index)._ID3v2Frames = Nothing
        MyBase.RemoveItem(index)
    End Sub

End Class

'exceptions
#Region "ID3v2 exception"
''' <summary>
''' ID3v2 exception
''' </summary>
Public Class ID3v2Exception
    Inherits Exception
End Class 'ID3v2Exception

''' <summary>
''' This derives from ID3v2Exception, so one catch of the base type covers it.
''' </summary>
Public Class ID3v2ArgumentOutOfRangeException
    Inherits ID3v2Exception
End Class

''' <summary>
''' ID3v2 exception not supported
''' </summary>
Public Class ID3v2NotSupportedException
    Inherits ID3v2Exception
End Class 'ID3v2NotSupportedException

''' <summary>
''' This is Friend, so outside callers can only catch it as ID3v2Exception.
''' </summary>
Friend Class ReadFrameIDException
    Inherits ID3v2Exception
End Class

#End Region
