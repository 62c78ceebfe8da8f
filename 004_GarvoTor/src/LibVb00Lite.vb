Imports System.io
#Region "Data"
''' <summary>
''' Keeps values in 0..2^32-1 by subtracting 2^32 until the value fits, so 4294967301 is stored as
''' 5. Negative values are stored unchanged, because the loop only handles values above the top.
''' </summary>
Public Class UnsignedLong
  Private mvarValue As Long
  Private Const maxVal As Long = 2 ^ 32
  Public Property value() As Long
     Get
        value = mvarValue
     End Get
     Set(ByVal vNewValue As Long)
        Try
           Dim a As Long
           a = Int(vNewValue)
           While a > maxVal - 1
              a = a - maxVal
           End While
           mvarValue = a
        Catch
           Throw New Exception("Property Set of Class UnsignedLong")
        End Try
     End Set
  End Property
End Class
''' <summary>
''' Same wrapping with 2^16 as the modulus: 70000 becomes 70000 − 65536 = 4464.
''' </summary>
Public Class UnsignedShort
  Private mvarValue As Long
  Private Const maxVal As Long = 2 ^ 16
  Public Property value() As Long
     Get
        value = mvarValue
     End Get
     Set(ByVal vNewValue As Long)
        Try
           Dim a As Long
           a = Int(vNewValue)
           While a > maxVal - 1
              a = a - maxVal
           End While
           mvarValue = a
        Catch
           Throw New Exception("Property Set of Class UnsignedShort")
        End Try
     End Set
  End Property
End Class
#End Region
