' A generic pair of bounds, Start and End, with a member-by-member copy and a value comparison.
' Equals treats two ranges as equal when their types match exactly and each bound is either
' Nothing on both sides or equal by its own Equals.
Imports System
Imports System.Data.OleDb

Namespace Types
Public Class Range(Of T)
    Implements System.ICloneable
    Public Start As T
    Public [End] As T

    ''' <summary>
    ''' For a value type T, Nothing is its default, so a Range(Of Integer) starts as 0 to 0.
    ''' </summary>
    Public Sub New()
        Start = Nothing
        [End] = Nothing
    End Sub

    Public Sub New(ByVal Start As T, ByVal [End] As T)
        Me.Start = Start
        Me.End = [End]
    End Sub

    ''' <summary>
    ''' Copies the two fields; for a reference type T, the copy shares the same bound objects.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim myRange As New Range(Of T)
        myRange.Start = Me.Start
        myRange.End = Me.End
        Return myRange
    End Function


    ''' <summary>
    '''  Rnageオブジェクトの比較関数です。
    ''' </summary>
    ''' <param name="obj">比較対象のオブジェクト</param>
    ''' <returns>同一の場合、trueを返します</returns>
    ''' <remarks></remarks>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If (obj Is Nothing) Then
            Return False
        End If

        ' An exact type test, so an instance of a class derived from Range(Of T) never equals a
        ' plain one, and a Range(Of Integer) never equals a Range(Of Long).
        If Not obj.GetType.Equals(GetType(Range(Of T))) Then
            Return False
        End If

        Dim working As Range(Of T) = DirectCast(obj, Range(Of T))

        If (working.Start Is Nothing) AndAlso (Start IsNot Nothing) Then
            Return False
        End If

        If (working.Start IsNot Nothing) AndAlso (Start Is Nothing) Then
            Return False
        End If

        If (working.Start IsNot Nothing) AndAlso (Start IsNot Nothing) Then
            If Not working.Start.Equals(Start) Then
                Return False
            End If
        End If

        ' Example: ("a", Nothing) equals ("a", Nothing), but ("a", "b") against ("a", Nothing)
        ' returns False here because only one End is Nothing.
        If (working.End Is Nothing) AndAlso ([End] IsNot Nothing) Then
            Return False
        End If

        If (working.End IsNot Nothing) AndAlso ([End] Is Nothing) Then
            Return False
        End If

        If (working.End IsNot Nothing) AndAlso ([End] IsNot Nothing) Then
            If Not working.End.Equals([End]) Then
                Return False
            End If
        End If

        Return True

    End Function
End Class
End Namespace
