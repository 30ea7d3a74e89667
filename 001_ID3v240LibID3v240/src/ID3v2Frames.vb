Imports ID3v240Lib.ID3v240.Enumerations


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
