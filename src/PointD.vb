' Double-precision point and size structures that convert to the System.Drawing single-precision
' types when drawing needs them.
Imports System.Drawing

Public Structure PointD
    Public X As Double
    Public Y As Double

    Public Sub New(ByVal x As Double, ByVal y As Double)
        Me.X = x
        Me.Y = y
    End Sub

    ''' <summary>
    ''' Narrowing each coordinate to Single keeps about seven significant digits, so large or finely
    ''' spaced values can round together.
    ''' </summary>
    Public Function ToPointF() As PointF
        Return New PointF(CType(Me.X, Single), CType(Me.Y, Single))
    End Function

End Structure


Public Structure SizeD
    Public Width As Double
    Public Height As Double

    Public Sub New(ByVal width As Double, ByVal height As Double)
        Me.Width = width
        Me.Height = height
    End Sub

    Public Function ToSizeF() As SizeF
        Return New SizeF(CType(Me.Width, Single), CType(Me.Height, Single))
    End Function

End Structure
