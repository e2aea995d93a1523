Imports TELTANORSystem.Databases

''' <summary>
''' In-memory table of district records keyed by No and YrNo. Each row holds the DISTRICT object and
''' an Access flag that is "Y" only when the user may change that district.
''' </summary>
Public Class DistrictRecords

    Private glDistrictsDataSet As New DataTable("DistrictsDataSet")

   ''' <summary>
   ''' Setup the datatable and then populate it with records from the server
   ''' </summary>
   ''' <remarks></remarks>
   Public Sub RetrieveRecordsFromServer()

      SetupDataTable()

      'add only the records that the user has access to
         Dim holdXOBJRecs(0) As GLDSYS.DISTRICT
      holdXOBJRecs(0) = CurrentDistRecord
      SetRecords(holdXOBJRecs)
   End Sub

   ''' <summary>
   ''' Setup the datatables and add the USERSEC and XOBJ for each year
   ''' </summary>
   ''' <remarks></remarks>
   Public Sub SetupDataTable()
      Try

         With glDistrictsDataSet
            ' On a repeat call, Clear empties the rows and the first duplicate column add throws
            ' and is swallowed, so the existing columns stay.
            .Clear()
            .Columns.Add("No", Type.GetType("System.String"))
            .Columns.Add("YrNo", Type.GetType("System.String"))
         End With

         'add a colunm for the data object under the database for the app
         Dim tempXOBJ As New TELTANORSystem.Databases.GLDSYS.DISTRICT(Nothing)
         Dim datatype As Type = tempXOBJ.GetType
         glDistrictsDataSet.Columns.Add("DataObject", datatype)
         glDistrictsDataSet.Columns.Add("Access", Type.GetType("System.String"))

      Catch ex As Exception
      End Try

   End Sub

   ''' <summary>
   ''' Add the XOBJ records to the table for the users year
   ''' </summary>
   ''' <param name="holdRecs"></param>
   ''' <remarks></remarks>
   Public Sub SetRecords(ByRef holdRecs() As GLDSYS.DISTRICT)
      Try
         With holdRecs
            Dim holdDR As DataRow
            ' An empty array (UBound -1) adds nothing. A record that throws is skipped and the
            ' loop goes on with the next one.
            For ndx As Integer = 0 To UBound(holdRecs)
               Try
               Dim holdObject As GLDSYS.DISTRICT = holdRecs(ndx)
               holdDR = glDistrictsDataSet.NewRow
               holdDR.Item("No") = holdRecs(ndx).No
               holdDR.Item("YrNo") = holdRecs(ndx).YrNo
               holdDR.Item("DataObject") = holdRecs(ndx)
               ' No must be numeric for CInt. Without access the column stays DBNull, which
               ' GetDistrictList treats as no access.
               If UserSecurityManager.USERSEC_CHGDIS.HasAccess(CInt(holdRecs(ndx).No)) Then holdDR.Item("Access") = "Y"
               glDistrictsDataSet.Rows.Add(holdDR)
               Catch rowEx As Exception
               End Try
            Next
         End With

      Catch ex As Exception
      End Try

   End Sub

   Public Property GLDistrictDataSet() As DataTable
      Get
         ' Callers get a copy and cannot change the internal table through it. Set, however,
         ' stores the given table itself, which then needs the No, YrNo, DataObject and Access
         ' columns.
         Return glDistrictsDataSet.Copy
      End Get
      Set(ByVal Value As DataTable)
         glDistrictsDataSet = Value
      End Set
   End Property

   ''' <summary>
   ''' Get a record based on a District and Year.
   ''' </summary>
   ''' <param name="DISTRICT"></param>
   ''' <param name="YEAR"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Default Public ReadOnly Property GLDistrictRecord(ByVal District As String, ByVal Year As String) As GLDSYS.DISTRICT
      Get
         ' Returns Nothing when no row matches.
         GLDistrictRecord = GLDSYSDistrictRecord(District, Year)
      End Get
   End Property

   ''' <summary>
   ''' DisplayName from database object: DESCR
   ''' </summary>
   ''' <param name="DISTRICT"></param>
   ''' <param name="YEAR"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Public ReadOnly Property DisplayDistrict(ByVal District As String, ByVal Year As String) As String
      Get
         DisplayDistrict = DistrictDisplayName(District, Year)
      End Get
   End Property

   ''' <summary>
   ''' get records based on the year and sort them by def
   ''' </summary>
   ''' <param name="Year"></param>
   ''' <param name="IncludeBlankLine"></param>
   ''' <param name="EnforceChgDis"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Public ReadOnly Property DistrictDropdown(ByVal Year As String, ByVal IncludeBlankLine As Boolean, ByVal EnforceChgDis As Boolean) As DataTable
      Get
         Return GetDistrictList(Year, IncludeBlankLine, EnforceChgDis)
      End Get
   End Property

   ''' <summary>
   ''' Get a record based on a District and Year.
   ''' </summary>
   ''' <param name="District"></param>
   ''' <param name="Year"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Private Function GLDSYSDistrictRecord(ByVal District As String, ByVal Year As String) As GLDSYS.DISTRICT
      ' Without Exit For, the last matching row wins if No and YrNo repeat.
      GLDSYSDistrictRecord = Nothing
      ' Keys compare as exact strings, so "5" does not match "05". Values are placed inside single
      ' quotes in the filter expression.
      Dim holdFilterString As String = "No = '" & District & "' AND YrNo = '" & Year & "'"
      Dim holdDV As DataView = New DataView(glDistrictsDataSet, holdFilterString, "No", DataViewRowState.CurrentRows)
      For Each objDR As DataRowView In holdDV
         Try
            GLDSYSDistrictRecord = CType(objDR.Item("DataObject"), GLDSYS.DISTRICT)
         Catch ex As Exception
         End Try
      Next
   End Function

   Private Function DistrictDisplayName(ByVal District As String, ByVal Year As String) As String
      ' Falls back to the District passed in. On a match, No "05" and Name "North  " give "05 -
      ' North".
      DistrictDisplayName = District
      Dim holdFilterString As String = "No = '" & District & "' AND YrNo = '" & Year & "'"
      Dim holdDV As DataView = New DataView(glDistrictsDataSet, holdFilterString, "No", DataViewRowState.CurrentRows)

      For Each objDR As DataRowView In holdDV

         Dim tempXOBJ As GLDSYS.DISTRICT = Nothing
         Try
            tempXOBJ = CType(objDR.Item("DataObject"), GLDSYS.DISTRICT)
         Catch ex As Exception
         End Try

         If Not IsNothing(tempXOBJ) Then

            'show the No and the display name which is the district account title
            DistrictDisplayName = tempXOBJ.No.Trim & " - " & tempXOBJ.Name.Trim
            Exit For
         End If
      Next

   End Function

   Public Function AccountTitle(ByVal District As String, ByVal Year As String) As String
      ' Falls back to District. AcctTitle is returned untrimmed, unlike the display name.
      AccountTitle = District
      Dim holdFilterString As String = "No = '" & District & "' AND YrNo = '" & Year & "'"
      Dim holdDV As DataView = New DataView(glDistrictsDataSet, holdFilterString, "No", DataViewRowState.CurrentRows)

      For Each objDR As DataRowView In holdDV

         Dim tempXOBJ As GLDSYS.DISTRICT = Nothing
         Try
            tempXOBJ = CType(objDR.Item("DataObject"), GLDSYS.DISTRICT)
         Catch ex As Exception
         End Try

         If Not IsNothing(tempXOBJ) Then

            AccountTitle = tempXOBJ.AcctTitle
            Exit For
         End If
      Next

   End Function

   ''' <summary>
   ''' Populates a DataTable with District numbers and description used to populate a combo box.
   ''' </summary>
   ''' <returns>Populated style DataTable</returns>
   ''' <remarks>Configured for the combobox type</remarks>
   Private Function GetDistrictList(ByVal Year As String, ByVal IncludeBlankLine As Boolean, ByVal EnforceChgDis As Boolean) As DataTable
      ' Builds No/Display rows for one year, optionally headed by a blank row. With EnforceChgDis,
      ' only districts whose Access is "Y" are included.
      Dim districtDataSet As New DataTable("DistrictDataSet")

      Try
         With districtDataSet
            .Clear()
            .Columns.Add("No", Type.GetType("System.String"))
            .Columns.Add("Display", Type.GetType("System.String"))
         End With

         If IncludeBlankLine Then
            Dim holdDR As DataRow
            holdDR = districtDataSet.NewRow
            holdDR.Item("No") = " "
            holdDR.Item("Display") = " "
            districtDataSet.Rows.Add(holdDR)
         End If

         Dim holdFilterString As String = "YrNo= '" & Year & "'"
         Dim holdDV As DataView = New DataView(glDistrictsDataSet, holdFilterString, "YrNo", DataViewRowState.CurrentRows)

         For Each objDR As DataRowView In holdDV

            Dim tempXOBJ As GLDSYS.DISTRICT = Nothing
            Try
               tempXOBJ = CType(objDR.Item("DataObject"), GLDSYS.DISTRICT)
            Catch ex As Exception
            End Try

            If Not IsNothing(tempXOBJ) Then
               'See if the CHGDIS enforcement option is on
               If EnforceChgDis = True Then
                  Dim hasAccess As Boolean = False
                  Try
                     ' CStr on a DBNull Access throws, which leaves hasAccess False.
                     If CStr(objDR.Item("Access")) = "Y" Then hasAccess = True
                  Catch ex As Exception
                  End Try
                  If hasAccess = True Then
                     Dim holdDR As DataRow
                     holdDR = districtDataSet.NewRow
                     ' Pads to two digits: "5" gives "05"; "12" and longer values are unchanged.
                     holdDR.Item("No") = tempXOBJ.No.PadLeft(2, "0"c)
                     holdDR.Item("Display") = tempXOBJ.No.PadLeft(2, "0"c) & " - " & tempXOBJ.Name.Trim
                     districtDataSet.Rows.Add(holdDR)
                  End If
               Else
                  Dim holdDR As DataRow
                  holdDR = districtDataSet.NewRow
                  holdDR.Item("No") = tempXOBJ.No.PadLeft(2, "0"c)
                  holdDR.Item("Display") = tempXOBJ.No.PadLeft(2, "0"c) & " - " & tempXOBJ.Name.Trim
                  districtDataSet.Rows.Add(holdDR)
               End If
            End If
         Next
      Catch ex As Exception
         ' On an exception the rows built so far are returned unsorted.
         Return districtDataSet
      End Try

      'sort the data table
      Dim strQSORTCOLUMN As String = ""
      Dim strQSORTORDERTYPE As String = ""
      Dim strQSORTSTRING As String = ""
      strQSORTCOLUMN = "Display"
      strQSORTORDERTYPE = " ASC"
      strQSORTSTRING = "{0} {1}"
      ' Only DefaultView is sorted by Display, while Rows keep insertion order.
      districtDataSet.DefaultView.Sort = String.Format(strQSORTSTRING, strQSORTCOLUMN, strQSORTORDERTYPE)

      Return districtDataSet

   End Function

End Class
