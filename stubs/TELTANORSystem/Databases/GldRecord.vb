' Stand-in for the framework's record base that can't be had: fixed-width records driven by a field list.
Imports System.Globalization
Imports System.Reflection

Namespace TELTANORSystem.Databases

    ''' <summary>
    ''' Field list of a record class: "Name W" (text, left-justified; numbers zero-filled), "Name W.D" (number with D
    ''' implied decimals, "-" in front when negative), "Name WxN" (array of N), a trailing "!" keeps text padding.
    ''' Date fields are CCYYMMDD (8 wide; 00000000 = #12/31/1899#). Text is read with trailing blanks removed.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class)>
    Public NotInheritable Class RecordLayoutAttribute
        Inherits Attribute
        Public ReadOnly Spec As String
        Public Sub New(ByVal spec As String)
            Me.Spec = spec
        End Sub
    End Class

    Public NotInheritable Class RecordLayout

        ''' <summary>One field of the list: a public field or property of the record class.</summary>
        Private Class Fld
            Public Field As FieldInfo
            Public Prop As PropertyInfo
            Public Width As Integer
            Public Decimals As Integer
            Public Count As Integer
            Public Keep As Boolean
            Public ReadOnly Property FieldType As Type
                Get
                    Return If(Field IsNot Nothing, Field.FieldType, Prop.PropertyType)
                End Get
            End Property
            Public Function GetValue(ByVal o As Object) As Object
                Return If(Field IsNot Nothing, Field.GetValue(o), Prop.GetValue(o, Nothing))
            End Function
            Public Sub SetValue(ByVal o As Object, ByVal v As Object)
                If Field IsNot Nothing Then Field.SetValue(o, v) Else Prop.SetValue(o, v, Nothing)
            End Sub
        End Class

        Private ReadOnly _fields As New List(Of Fld)
        Public ReadOnly Size As Integer

        Public Shared ReadOnly ZeroDate As Date = #12/31/1899#

        Public Sub New(ByVal t As Type)
            Dim a As RecordLayoutAttribute = CType(Attribute.GetCustomAttribute(t, GetType(RecordLayoutAttribute)), RecordLayoutAttribute)
            For Each part As String In a.Spec.Split(","c)
                Dim bits() As String = part.Trim.Split(" "c)
                Const flags As BindingFlags = BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase
                Dim f As New Fld With {.Field = t.GetField(bits(0), flags), .Prop = t.GetProperty(bits(0), flags), .Count = 1}
                If f.Field Is Nothing AndAlso f.Prop Is Nothing Then Throw New MissingFieldException(t.Name, bits(0))
                Dim w As String = bits(1)
                If w.EndsWith("!") Then f.Keep = True : w = w.TrimEnd("!"c)
                If w.Contains("x") Then f.Count = CInt(w.Split("x"c)(1)) : w = w.Split("x"c)(0)
                If w.Contains(".") Then f.Decimals = CInt(w.Split("."c)(1)) : w = w.Split("."c)(0)
                f.Width = CInt(w)
                _fields.Add(f)
                Size += f.Width * f.Count
            Next
        End Sub

        ''' <summary>Sets every field to its empty value: text Nothing (or "" when <paramref name="blank"/>), numbers 0, dates zero.</summary>
        Public Sub Clear(ByVal o As Object, ByVal blank As Boolean)
            For Each f As Fld In _fields
                Dim et As Type = If(f.FieldType.IsArray, f.FieldType.GetElementType, f.FieldType)
                If f.FieldType.IsArray Then
                    Dim arr As Array = Array.CreateInstance(et, f.Count)
                    For i As Integer = 0 To f.Count - 1
                        arr.SetValue(Empty(et, blank), i)
                    Next
                    f.SetValue(o, arr)
                Else
                    f.SetValue(o, Empty(et, blank))
                End If
            Next
        End Sub

        Private Shared Function Empty(ByVal t As Type, ByVal blank As Boolean) As Object
            If t Is GetType(String) Then Return If(blank, "", Nothing)
            If t Is GetType(Date) Then Return ZeroDate
            Return Convert.ChangeType(0, t)
        End Function

        Public Sub Read(ByVal o As Object, ByVal s As String)
            s = If(s, "").PadRight(Size)
            Dim pos As Integer = 0
            For Each f As Fld In _fields
                If f.FieldType.IsArray Then
                    Dim et As Type = f.FieldType.GetElementType
                    Dim arr As Array = Array.CreateInstance(et, f.Count)
                    For i As Integer = 0 To f.Count - 1
                        arr.SetValue(Parse(f, et, s.Substring(pos, f.Width)), i)
                        pos += f.Width
                    Next
                    f.SetValue(o, arr)
                Else
                    f.SetValue(o, Parse(f, f.FieldType, s.Substring(pos, f.Width)))
                    pos += f.Width
                End If
            Next
        End Sub

        Public Function Write(ByVal o As Object) As String
            Dim sb As New System.Text.StringBuilder(Size)
            For Each f As Fld In _fields
                Dim v As Object = f.GetValue(o)
                If f.FieldType.IsArray Then
                    Dim arr As Array = CType(v, Array)
                    For i As Integer = 0 To f.Count - 1
                        sb.Append(Format(f, f.FieldType.GetElementType, If(arr IsNot Nothing AndAlso i < arr.Length, arr.GetValue(i), Nothing)))
                    Next
                Else
                    sb.Append(Format(f, f.FieldType, v))
                End If
            Next
            Return sb.ToString
        End Function

        Private Shared Function Parse(ByVal f As Fld, ByVal t As Type, ByVal text As String) As Object
            If t Is GetType(String) Then Return If(f.Keep, text, text.TrimEnd)
            If t Is GetType(Date) Then
                Dim d As Date
                If Date.TryParseExact(text.Trim, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
                Return ZeroDate
            End If
            Dim n As Decimal = 0
            Dim x As String = text.Trim
            Dim neg As Boolean = x.Contains("-")
            x = x.Replace("-", "").Replace("+", "")
            If x.Length > 0 AndAlso Decimal.TryParse(x, NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, n) Then
                If Not x.Contains(".") Then n /= CDec(10 ^ f.Decimals)
                If neg Then n = -n
            End If
            Return Convert.ChangeType(n, t)
        End Function

        Private Shared Function Format(ByVal f As Fld, ByVal t As Type, ByVal v As Object) As String
            If t Is GetType(String) Then Return Left(If(CStr(v), "") & Space(f.Width), f.Width)
            If t Is GetType(Date) Then
                Dim d As Date = If(v Is Nothing, ZeroDate, CDate(v))
                Return If(d.Year < 1900, New String("0"c, f.Width), d.ToString("yyyyMMdd", CultureInfo.InvariantCulture).PadLeft(f.Width, "0"c))
            End If
            Dim n As Decimal = Math.Round(Convert.ToDecimal(If(v, 0)) * CDec(10 ^ f.Decimals))
            Dim digits As String = Math.Abs(n).ToString("0", CultureInfo.InvariantCulture)
            If n < 0 Then Return "-" & Right(digits.PadLeft(f.Width - 1, "0"c), f.Width - 1)
            Return Right(digits.PadLeft(f.Width, "0"c), f.Width)
        End Function

    End Class

    ''' <summary>
    ''' Base of the record classes: one layout per class (the data type argument is accepted and ignored).
    ''' New() leaves text Nothing; New(s) reads s when it is a whole record, else blanks the fields.
    ''' </summary>
    Public MustInherit Class GldRecord(Of T As {GldRecord(Of T), New})
        Inherits D_AP_INFO

        Private Shared _layout As RecordLayout

        Protected Shared ReadOnly Property Layout As RecordLayout
            Get
                If _layout Is Nothing Then _layout = New RecordLayout(GetType(T))
                Return _layout
            End Get
        End Property

        Protected Sub New()
            Layout.Clear(Me, False)
        End Sub

        Protected Sub Init(ByVal s As String)
            If s IsNot Nothing AndAlso s.Length >= Layout.Size Then
                Layout.Read(Me, s)
            ElseIf s IsNot Nothing Then
                Layout.Clear(Me, True)
            End If
        End Sub

        Public Shared Function GetSize(Optional ByVal dataType As String = "") As Integer
            Return Layout.Size
        End Function

        ''' <summary>
        ''' A new record read from <paramref name="s"/> (padded when short). Shared, as the program calls it through
        ''' variables that may still be Nothing (x = x.FromString(s, type)).
        ''' </summary>
        Public Shared Function FromString(ByVal s As String, Optional ByVal dataType As String = "") As T
            Dim r As New T
            Layout.Read(r, s)
            Return r
        End Function

        Public Function AsString(Optional ByVal dataType As String = "") As String
            Return Layout.Write(Me)
        End Function

        ''' <summary>A new record read from <paramref name="s"/>.</summary>
        Public Shared Function Parse(ByVal s As String) As T
            Return FromString(s)
        End Function

        ''' <summary>A separate copy of this record.</summary>
        Public Function Copy() As T
            Return Parse(AsString())
        End Function

    End Class

End Namespace
