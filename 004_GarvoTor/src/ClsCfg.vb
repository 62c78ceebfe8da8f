Imports System.IO

''' <summary>
''' Storage of every .dat and .WARD file: a DataSet saved as XML with its schema, so column
''' types (Date, Int32 ...) survive a reload.
''' </summary>
Public Class ClsCfg

    Public Function ApriDB(ByVal NomeFile As String, ByRef ds As DataSet) As Boolean
        Try
            If ds Is Nothing Then ds = New DataSet
            ds.Reset()
            ds.ReadXml(NomeFile, XmlReadMode.ReadSchema)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function SalvaDb(ByVal NomeFile As String, ByVal ds As DataSet) As Boolean
        Try
            If File.Exists(NomeFile) Then File.SetAttributes(NomeFile, FileAttributes.Normal)
            ds.WriteXml(NomeFile, XmlWriteMode.WriteSchema)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Returns a new, empty table of that name in ds; an existing one is replaced.</summary>
    Public Function RicreaTabella(ByVal Nome As String, ByVal ds As DataSet) As DataTable
        If ds.Tables.Contains(Nome) Then ds.Tables.Remove(Nome)
        Return ds.Tables.Add(Nome)
    End Function

    Public Sub AggiungiCampo(ByVal Nome As String, ByVal Tipo As System.Type, ByVal Tabella As DataTable)
        If Not Tabella.Columns.Contains(Nome) Then Tabella.Columns.Add(Nome, Tipo)
    End Sub

    Public Function LeggiCampoRecordset(ByVal Riga As DataRow, ByVal Colonna As String) As Object
        If Riga.Table.Columns.Contains(Colonna) AndAlso Not IsDBNull(Riga(Colonna)) Then
            Return Riga(Colonna)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Nome/Val table: writing adds the row and returns the value; reading returns the stored
    ''' value, or the one passed when the key is absent.
    ''' </summary>
    Public Function ScriviLeggiCampo(ByVal Nome As String, ByVal Flag As Boolean, ByVal Valore As Object, ByVal Tabella As DataTable, ByVal Scrivi As Boolean) As Object
        If Scrivi Then
            Tabella.Rows.Add(Nome, CStr(Valore))
            Return Valore
        End If
        If Tabella Is Nothing Then Return Valore
        For Each Riga As DataRow In Tabella.Rows
            If CStr(Riga("Nome")) = Nome Then
                If IsDBNull(Riga("Val")) Then Return Valore
                Return Riga("Val")
            End If
        Next
        Return Valore
    End Function

    ''' <summary>
    ''' True: each item of coll becomes one character in H (high byte) and one in L (low byte).
    ''' False: the two strings rebuild coll, one item a character pair.
    ''' </summary>
    Public Sub ConvertiCollectionRENRILIO(ByRef H As String, ByRef L As String, ByRef coll As CollectionRENRILIO, ByVal toStrings As Boolean)
        Dim i As Integer
        If toStrings Then
            Dim sbH As New System.Text.StringBuilder, sbL As New System.Text.StringBuilder
            For i = 0 To coll.Count - 1
                Dim v As Long = CLng(Val(coll.Item(i)))
                sbH.Append(ChrW(CInt((v >> 8) And &HFF)))
                sbL.Append(ChrW(CInt(v And &HFF)))
            Next
            H = sbH.ToString
            L = sbL.ToString
        Else
            If H Is Nothing Then H = ""
            If L Is Nothing Then L = ""
            coll.Clearall()
            For i = 0 To Math.Min(H.Length, L.Length) - 1
                coll.Add(AscW(H(i)) * 256 + AscW(L(i)), i)
            Next
        End If
    End Sub

    Public Sub ConvertiCollectionEMC(ByRef H As String, ByRef L As String, ByRef coll As CollectionRENRILIO, ByVal toStrings As Boolean)
        ConvertiCollectionRENRILIO(H, L, coll, toStrings)
    End Sub

    Public Function CopiaTemporaneoInOriginale(ByVal Sorgente As String, ByVal Destinazione As String, ByVal Sovrascrivi As Boolean) As Boolean
        Try
            If File.Exists(Destinazione) Then File.SetAttributes(Destinazione, FileAttributes.Normal)
            File.Copy(Sorgente, Destinazione, True)
            File.SetAttributes(Destinazione, FileAttributes.Normal)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>A configuration file holds the index of its modules.</summary>
    Public Function ControllaFileConfigurazione(ByVal ds As DataSet) As Boolean
        Return ds IsNot Nothing AndAlso ds.Tables.Contains("Indice")
    End Function

End Class
