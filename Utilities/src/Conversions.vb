Imports System.Globalization
Imports System.Text

''' <summary>
''' Converts between a 32-bit IEEE 754 bit pattern, as read from two registers, and its value.
''' </summary>
Public Class IEEFloat
    ''' <summary>
    ''' The bit pattern &amp;H42C80000 gives 100.0.
    ''' </summary>
    Public Shared Function Convert(ByVal bitPattern As Int32) As Single
        Return BitConverter.ToSingle(BitConverter.GetBytes(bitPattern), 0)
    End Function

    ''' <summary>
    ''' The inverse: 100.0 gives &amp;H42C80000.
    ''' </summary>
    Public Shared Function Convert(ByVal value As Decimal) As Int32
        Return BitConverter.ToInt32(BitConverter.GetBytes(CSng(value)), 0)
    End Function
End Class

Public Class SplitDecimal
    ''' <summary>
    ''' The decimal separator of the current culture, "." or "," for example.
    ''' </summary>
    Public Shared Function DecimalFactorSeperator() As String
        Return CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
    End Function
End Class

''' <summary>
''' Bytes to text, one character per byte (ISO-8859-1), so every byte value survives.
''' </summary>
Public Class ByteArrayToString
    Public Shared Function Convert(ByVal bytes As Byte()) As String
        Return Encoding.GetEncoding(28591).GetString(bytes)
    End Function
End Class

''' <summary>
''' Text to bytes, one byte per character (ISO-8859-1); the inverse of ByteArrayToString.
''' </summary>
Public Class StrToByteArray
    Public Shared Function Convert(ByVal str As String) As Byte()
        Return Encoding.GetEncoding(28591).GetBytes(str)
    End Function
End Class
