' Stand-in for outside code that can't be had: the grid's import of a user's text file.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO

Namespace TELTANORSystem.GUI.Controls

    Partial Public Class TELTANORGridNET

        ''' <summary>What the form tells the grid about one field of the import file.</summary>
        Private Class ImportColumnDef
            Public DataName As String = ""
            Public Header As String = ""
            Public DefaultValue As String = ""
            Public Format As String = ""
            Public Invisible, NoDuplicates, Required, StripAcct As Boolean
            Public MaxLen, MinLen, FixedPosition, FixedSize, FixedDecimals As Integer
            Public MaxVal, MinVal As Double
            Public Type As ColumnImportType = ColumnImportType.octAnyText
        End Class

        Private ReadOnly _importDefs As New List(Of ImportColumnDef)
        Private ReadOnly _importData As New List(Of String())

#Region "Import settings"
        ''' <summary>How many fields (0 to ImportColumns - 1) a line of the import file holds.</summary>
        Public Property ImportColumns As Integer
        ''' <summary>The folder the file dialog opens in; after an import, the folder of the file read. A file named here is read without asking.</summary>
        Public Property ImportFileLocation As String
        ''' <summary>Set by the forms' designers; the forms add the rows an import read to the grid themselves, so each import's rows replace the last's.</summary>
        Public Property ImportAppendData As Boolean
        Public Property ImportBypassRowsWithDuplicateData As Boolean
        Public Property ImportMaximumRows As Integer
        Public Property ImportProcessEveryAcctLine As Boolean
        Public Property ImportRemoveHeader As Boolean
        Public Property ImportAllowFixedLengthFile As Boolean
        Public Property ImportFixedLengthFileFilter As String = ""
        Public Property ImportFixedLengthFileFilterCol As Integer = -1
        Public Property ImportReturnFixedLengthFileRow As Boolean

        ''' <summary>Rows read by the last ImportUserData.</summary>
        Public ReadOnly Property ImportRows As Integer
            Get
                Return _importData.Count
            End Get
        End Property

        Private Function Def(ByVal index As Integer) As ImportColumnDef
            While _importDefs.Count <= index
                _importDefs.Add(New ImportColumnDef)
            End While
            Return _importDefs(index)
        End Function

        Public Property ImportColumnDataName(ByVal index As Integer) As String
            Get
                Return Def(index).DataName
            End Get
            Set(ByVal value As String)
                Def(index).DataName = If(value, "")
            End Set
        End Property

        Public Property ImportColumnHeader(ByVal index As Integer) As String
            Get
                Return Def(index).Header
            End Get
            Set(ByVal value As String)
                Def(index).Header = If(value, "")
            End Set
        End Property

        Public Property ImportColumnDefaultValue(ByVal index As Integer) As String
            Get
                Return Def(index).DefaultValue
            End Get
            Set(ByVal value As String)
                Def(index).DefaultValue = If(value, "")
            End Set
        End Property

        ''' <summary>Format applied to a numeric field, e.g. "0.00".</summary>
        Public Property ImportColumnFormat(ByVal index As Integer) As String
            Get
                Return Def(index).Format
            End Get
            Set(ByVal value As String)
                Def(index).Format = If(value, "")
            End Set
        End Property

        Public Property ImportColumnType(ByVal index As Integer) As ColumnImportType
            Get
                Return Def(index).Type
            End Get
            Set(ByVal value As ColumnImportType)
                Def(index).Type = value
            End Set
        End Property

        Public Property ImportColumnInvisible(ByVal index As Integer) As Boolean
            Get
                Return Def(index).Invisible
            End Get
            Set(ByVal value As Boolean)
                Def(index).Invisible = value
            End Set
        End Property

        Public Property ImportColumnNoDuplicates(ByVal index As Integer) As Boolean
            Get
                Return Def(index).NoDuplicates
            End Get
            Set(ByVal value As Boolean)
                Def(index).NoDuplicates = value
            End Set
        End Property

        Public Property ImportColumnRequired(ByVal index As Integer) As Boolean
            Get
                Return Def(index).Required
            End Get
            Set(ByVal value As Boolean)
                Def(index).Required = value
            End Set
        End Property

        ''' <summary>The field is an account number: its delimiters are dropped.</summary>
        Public Property ImportColumnStripAcct(ByVal index As Integer) As Boolean
            Get
                Return Def(index).StripAcct
            End Get
            Set(ByVal value As Boolean)
                Def(index).StripAcct = value
            End Set
        End Property

        Public Property ImportColumnMaxLen(ByVal index As Integer) As Integer
            Get
                Return Def(index).MaxLen
            End Get
            Set(ByVal value As Integer)
                Def(index).MaxLen = value
            End Set
        End Property

        Public Property ImportColumnMinLen(ByVal index As Integer) As Integer
            Get
                Return Def(index).MinLen
            End Get
            Set(ByVal value As Integer)
                Def(index).MinLen = value
            End Set
        End Property

        ''' <summary>Upper bound of a numeric field; with ImportColumnMinVal both 0 means no bound.</summary>
        Public Property ImportColumnMaxVal(ByVal index As Integer) As Double
            Get
                Return Def(index).MaxVal
            End Get
            Set(ByVal value As Double)
                Def(index).MaxVal = value
            End Set
        End Property

        Public Property ImportColumnMinVal(ByVal index As Integer) As Double
            Get
                Return Def(index).MinVal
            End Get
            Set(ByVal value As Double)
                Def(index).MinVal = value
            End Set
        End Property

        ''' <summary>1-based start of the field in a fixed-length line.</summary>
        Public Property ImportColumnFixedLengthPosition(ByVal index As Integer) As Integer
            Get
                Return Def(index).FixedPosition
            End Get
            Set(ByVal value As Integer)
                Def(index).FixedPosition = value
            End Set
        End Property

        Public Property ImportColumnFixedLengthSize(ByVal index As Integer) As Integer
            Get
                Return Def(index).FixedSize
            End Get
            Set(ByVal value As Integer)
                Def(index).FixedSize = value
            End Set
        End Property

        ''' <summary>Implied decimals of a fixed-length number ("12345" with 2 is 123.45).</summary>
        Public Property ImportColumnFixedNumberOfDecimals(ByVal index As Integer) As Integer
            Get
                Return Def(index).FixedDecimals
            End Get
            Set(ByVal value As Integer)
                Def(index).FixedDecimals = value
            End Set
        End Property
#End Region

#Region "Import"
        ''' <summary>The imported field named dataName of import row row ("" when there is none).</summary>
        Public Function ImportGetCellData(ByVal row As Integer, ByVal dataName As String) As String
            If row < 0 OrElse row >= _importData.Count Then Return ""
            For i As Integer = 0 To Math.Min(ImportColumns, _importDefs.Count) - 1
                If String.Equals(_importDefs(i).DataName, dataName, StringComparison.OrdinalIgnoreCase) Then Return _importData(row)(i)
            Next
            Return ""
        End Function

        ''' <summary>
        ''' Asks for a text file (comma or tab separated, or fixed-length when allowed), reads its lines
        ''' into the import rows and checks each field against its column's settings. False when the
        ''' user cancels, or when the file breaks a rule (the user is told which lines and fields).
        ''' </summary>
        Public Function ImportUserData() As Boolean
            Dim fileName As String = ChooseImportFile()
            If fileName Is Nothing Then Return False
            ImportFileLocation = Path.GetDirectoryName(Path.GetFullPath(fileName))

            Dim records As List(Of String()) = ReadImportFile(fileName)
            If ImportRemoveHeader AndAlso records.Count > 0 Then records.RemoveAt(0)

            Dim rows As New List(Of String())
            Dim errors As New List(Of String)
            Dim seen As New Dictionary(Of Integer, HashSet(Of String))
            Dim seenRows As New HashSet(Of String)
            For r As Integer = 0 To records.Count - 1
                Dim values(ImportColumns - 1) As String
                For c As Integer = 0 To ImportColumns - 1
                    Dim raw As String = If(c < records(r).Length, records(r)(c), "")
                    Dim msg As String = CheckImportField(Def(c), raw, values(c))
                    Dim d As ImportColumnDef = Def(c)
                    If msg Is Nothing AndAlso d.NoDuplicates AndAlso values(c) <> "" Then
                        If Not seen.ContainsKey(c) Then seen(c) = New HashSet(Of String)
                        If Not seen(c).Add(values(c)) Then msg = "'" & values(c) & "' is repeated"
                    End If
                    If msg IsNot Nothing Then errors.Add("Line " & (r + 1 + If(ImportRemoveHeader, 1, 0)) & ", " & If(d.Header <> "", d.Header, d.DataName) & ": " & msg)
                Next
                If ImportBypassRowsWithDuplicateData AndAlso Not seenRows.Add(String.Join(ChrW(0), values)) Then Continue For
                rows.Add(values)
            Next

            If ImportMaximumRows > 0 AndAlso rows.Count > ImportMaximumRows Then
                errors.Insert(0, "The file holds " & rows.Count & " rows; at most " & ImportMaximumRows & " can be imported.")
            End If
            If errors.Count > 0 Then
                Dim shown As IEnumerable(Of String) = errors.Take(20)
                MessageBox.Show(FindForm(), "The file " & Path.GetFileName(fileName) & " was not imported:" & vbCrLf & String.Join(vbCrLf, shown) &
                                If(errors.Count > 20, vbCrLf & "... and " & (errors.Count - 20) & " more.", ""), "Import", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            _importData.Clear()
            _importData.AddRange(rows)
            Return True
        End Function

        Private Function ChooseImportFile() As String
            If Not String.IsNullOrEmpty(ImportFileLocation) AndAlso File.Exists(ImportFileLocation) Then Return ImportFileLocation
            Using dlg As New OpenFileDialog
                dlg.Title = "Import"
                dlg.Filter = "Text files (*.csv;*.txt;*.prn)|*.csv;*.txt;*.prn|All files (*.*)|*.*"
                dlg.CheckFileExists = True
                If Not String.IsNullOrEmpty(ImportFileLocation) AndAlso Directory.Exists(ImportFileLocation) Then dlg.InitialDirectory = ImportFileLocation
                If dlg.ShowDialog(FindForm()) <> DialogResult.OK Then Return Nothing
                Return dlg.FileName
            End Using
        End Function

        ''' <summary>The non-blank lines of the file split into fields.</summary>
        Private Function ReadImportFile(ByVal fileName As String) As List(Of String())
            Dim records As New List(Of String())
            Dim lines As String() = File.ReadAllLines(fileName)
            Dim first As String = lines.FirstOrDefault(Function(l) l.Trim <> "")
            If first Is Nothing Then Return records
            Dim fixedLength As Boolean = ImportAllowFixedLengthFile AndAlso Not first.Contains(vbTab) AndAlso Not first.Contains(",") AndAlso
                                         _importDefs.Take(ImportColumns).Any(Function(d) d.FixedSize > 0)
            If fixedLength Then
                For Each line As String In lines
                    If line.Trim = "" Then Continue For
                    Dim fields As String() = _importDefs.Take(ImportColumns).Select(Function(d) FixedField(line, d)).ToArray()
                    If If(ImportFixedLengthFileFilter, "").Trim <> "" AndAlso ImportFixedLengthFileFilterCol >= 0 AndAlso ImportFixedLengthFileFilterCol < fields.Length AndAlso
                       fields(ImportFixedLengthFileFilterCol).Trim <> ImportFixedLengthFileFilter.Trim Then Continue For
                    records.Add(fields)
                Next
                Return records
            End If
            Using parser As New TextFieldParser(fileName)
                parser.TextFieldType = FieldType.Delimited
                parser.SetDelimiters(If(first.Contains(vbTab), vbTab, ","))
                parser.HasFieldsEnclosedInQuotes = True
                parser.TrimWhiteSpace = True
                While Not parser.EndOfData
                    Dim fields As String() = parser.ReadFields()
                    If fields Is Nothing OrElse fields.All(Function(f) f.Trim = "") Then Continue While
                    records.Add(fields)
                End While
            End Using
            Return records
        End Function

        Private Shared Function FixedField(ByVal line As String, ByVal d As ImportColumnDef) As String
            If d.FixedSize <= 0 Then Return ""
            Dim start As Integer = Math.Max(d.FixedPosition, 1) - 1
            If start >= line.Length Then Return ""
            Dim s As String = line.Substring(start, Math.Min(d.FixedSize, line.Length - start)).Trim
            If d.FixedDecimals > 0 AndAlso s <> "" AndAlso IsNumeric(s) AndAlso Not s.Contains(".") Then
                s = (CDec(s) / CDec(10 ^ d.FixedDecimals)).ToString("F" & d.FixedDecimals)
            End If
            Return s
        End Function

        ''' <summary>Checks one field and puts the value to keep in value; the fault, or Nothing when the field is good.</summary>
        Private Shared Function CheckImportField(ByVal d As ImportColumnDef, ByVal raw As String, ByRef value As String) As String
            value = If(raw, "").Trim
            If value = "" Then value = d.DefaultValue
            Dim isAccount As Boolean = d.StripAcct OrElse d.Type = ColumnImportType.tAcct OrElse d.Type = ColumnImportType.Account
            If isAccount Then value = New String(value.Where(Function(ch) Char.IsLetterOrDigit(ch) OrElse ch = "?"c).ToArray())
            If value = "" Then Return If(d.Required, "a value is required", Nothing)
            Select Case d.Type
                Case ColumnImportType.octNumberOnly, ColumnImportType.NumberImport, ColumnImportType.tNumeric
                    Dim plain As String = value.Replace("$", "").Replace(",", "")
                    If plain.StartsWith("(") AndAlso plain.EndsWith(")") Then plain = "-" & plain.Trim("("c, ")"c)
                    Dim number As Decimal
                    If Not Decimal.TryParse(plain, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, number) Then Return "'" & value & "' is not a number"
                    If (d.MaxVal <> 0 OrElse d.MinVal <> 0) AndAlso (number < CDec(d.MinVal) OrElse number > CDec(d.MaxVal)) Then Return "'" & value & "' is not between " & d.MinVal & " and " & d.MaxVal
                    value = If(d.Format <> "", number.ToString(d.Format, Globalization.CultureInfo.InvariantCulture), plain)
            End Select
            If d.MaxLen > 0 AndAlso value.Length > d.MaxLen Then Return "'" & value & "' is longer than " & d.MaxLen & " characters"
            If d.MinLen > 0 AndAlso value.Length < d.MinLen Then Return "'" & value & "' is shorter than " & d.MinLen & " characters"
            Return Nothing
        End Function
#End Region

    End Class

End Namespace
