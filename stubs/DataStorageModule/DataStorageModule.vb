' Stand-in for the maker's data-file library (DataStorageModule), which no registry serves.
' Written from its callers in BHDiskCleanup and GalnoTor, with only the members they call.
' One data file holds named sets of rows of named text fields, kept as System.Data's DataSet XML.

Namespace DataStorageModule

    ''' <summary>
    ''' One data file: Open reads it, Save writes every set back.
    ''' </summary>
    Public Class cldata
        Private oDataSet As DataSet = Nothing
        Private sFile As String = ""
        Private sLastError As String = ""

        Public ReadOnly Property IsError() As Boolean
            Get
                Return sLastError.Length > 0
            End Get
        End Property

        Public ReadOnly Property LastErrorMessage() As String
            Get
                Return sLastError
            End Get
        End Property

        ''' <summary>
        ''' Returns False when the file is not there or cannot be read, True once it is read.
        ''' </summary>
        Public Function Open(ByVal path As String, ByVal file As String) As Boolean
            sLastError = ""
            oDataSet = Nothing
            sFile = IO.Path.Combine(path, file)
            If Not IO.File.Exists(sFile) Then Return False
            Try
                Dim oRead As New DataSet("DataFile")
                oRead.ReadXml(sFile, XmlReadMode.ReadSchema)
                oDataSet = oRead
                Return True
            Catch ex As Exception
                sLastError = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Nothing for a set the file lacks.
        ''' </summary>
        Public Function GetDataSet(ByVal name As String) As clDataSet
            If oDataSet Is Nothing OrElse Not oDataSet.Tables.Contains(name) Then Return Nothing
            Return New clDataSet(oDataSet.Tables(name))
        End Function

        ''' <summary>
        ''' Adds an empty set with the given text fields; Nothing when it cannot be added.
        ''' </summary>
        Public Function CreateDataSet(ByVal name As String, ByVal fields() As String) As clDataSet
            Try
                Dim oTable As DataTable = oDataSet.Tables.Add(name)
                For Each sField As String In fields
                    oTable.Columns.Add(sField, GetType(String))
                Next
                Return New clDataSet(oTable)
            Catch ex As Exception
                sLastError = ex.Message
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Writes all sets back to the file that was opened; does nothing when none was.
        ''' </summary>
        Public Sub Save()
            If oDataSet Is Nothing Then Return
            Try
                oDataSet.WriteXml(sFile, XmlWriteMode.WriteSchema)
            Catch ex As Exception
                sLastError = ex.Message
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' One named set of rows with a current row.
    ''' </summary>
    Public Class clDataSet
        Private oTable As DataTable
        Private iRow As Integer = -1

        Friend Sub New(ByVal table As DataTable)
            oTable = table
        End Sub

        Public ReadOnly Property RowCount() As Integer
            Get
                Return oTable.Rows.Count
            End Get
        End Property

        Public Function FirstRow() As Boolean
            Return MoveTo(0)
        End Function

        Public Function NextRow() As Boolean
            Return MoveTo(iRow + 1)
        End Function

        Public Function LastRow() As Boolean
            Return MoveTo(oTable.Rows.Count - 1)
        End Function

        Private Function MoveTo(ByVal index As Integer) As Boolean
            If index < 0 OrElse index >= oTable.Rows.Count Then Return False
            iRow = index
            Return True
        End Function

        Public Sub AddRow()
            oTable.Rows.Add(oTable.NewRow())
            iRow = oTable.Rows.Count - 1
        End Sub

        ''' <summary>
        ''' Removes the current row; the row after it, or else the new last row, becomes current.
        ''' </summary>
        Public Function DeleteRow() As Boolean
            If iRow < 0 OrElse iRow >= oTable.Rows.Count Then Return False
            oTable.Rows.RemoveAt(iRow)
            iRow = Math.Min(iRow, oTable.Rows.Count - 1)
            Return True
        End Function

        ''' <summary>
        ''' The field of the current row as text, "" when it was never set.
        ''' </summary>
        Public Function getField(ByVal name As String, Optional ByRef value() As Byte = Nothing) As String
            Return oTable.Rows(iRow)(name).ToString()
        End Function

        Public Sub setField(ByVal name As String, ByVal value As String)
            oTable.Rows(iRow)(name) = value
        End Sub
    End Class

    ''' <summary>
    ''' Named settings kept in one XML file, written at once by setValue.
    ''' </summary>
    Public Class clSettings
        Private sFile As String
        Private oValues As New DataTable("Setting")

        Public Sub New(ByVal file As String)
            sFile = file
            oValues.Columns.Add("Key", GetType(String))
            oValues.Columns.Add("Value", GetType(String))
            oValues.PrimaryKey = {oValues.Columns("Key")}
            If IO.File.Exists(sFile) Then oValues.ReadXml(sFile)
        End Sub

        ''' <summary>
        ''' Nothing for a key never set.
        ''' </summary>
        Public Function getValue(ByVal key As String) As String
            Dim oRow As DataRow = oValues.Rows.Find(key)
            If oRow Is Nothing Then Return Nothing
            Return oRow("Value").ToString()
        End Function

        Public Sub setValue(ByVal key As String, ByVal value As String)
            Dim oRow As DataRow = oValues.Rows.Find(key)
            If oRow Is Nothing Then
                oValues.Rows.Add(key, value)
            Else
                oRow("Value") = value
            End If
            oValues.WriteXml(sFile, XmlWriteMode.WriteSchema)
        End Sub
    End Class

End Namespace
