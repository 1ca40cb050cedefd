' Copies a data-reader row into the public properties of an object, matching column names to
' property names without regard to case. Each public method builds one IndexTranslator for the
' type, so the name matching runs once per call and not once per row. It then hands the reader,
' the property array and the translator to ReadClass, which makes the assignments. The single-row
' ToClass overloads never call Read, so the caller must already have moved the reader onto a row;
' ToListOfClass reads every remaining row itself.
Imports System.Reflection
Imports MySql.Data.MySqlClient

Public Module DataReaderExtensions
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToClass(Of T As New)(rData As MySqlDataReader, Optional doTypeCorrection As Boolean = False) As T
        ' The New() constraint supplies a fresh instance, and the overload that fills an existing
        ' object does the work.
        Return ToClass(rData, Activator.CreateInstance(Of T), doTypeCorrection)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function ToClass(Of T As New)(rData As MySqlDataReader, classToFill As T, Optional doTypeCorrection As Boolean = False) As T
        ' ReadClass must get this same PropertyInfo array, because the translator's keys are
        ' positions in it.
        Dim properties() As PropertyInfo = GetType(T).GetProperties()
        Dim itrans As New IndexTranslator(rData, properties)
        Return ReadClass(Of T)(rData, classToFill, properties, itrans, doTypeCorrection)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function ToListOfClass(Of T As New)(rData As MySqlDataReader, Optional doTypeCorrection As Boolean = False) As List(Of T)
        Dim lsList As New List(Of T)
        Dim properties() As PropertyInfo = GetType(T).GetProperties()
        Dim itrans As New IndexTranslator(rData, properties)
        ' The translator reads the column list before the first Read, since the columns are known
        ' once the result set is open. An empty result returns an empty list.
        While rData.Read
            lsList.Add(ReadClass(Of T)(rData, Activator.CreateInstance(Of T), properties, itrans, doTypeCorrection))
        End While
        Return lsList
    End Function

    Private Function ReadClass(Of T As New)(rData As MySqlDataReader, classToFill As T, properties() As PropertyInfo, indexTranslator As IndexTranslator, Optional doTypeCorrection As Boolean = False) As T
        ' Each entry maps a property position to a column ordinal. For example, property 0
        ' "UserId" matched to column "userid" at ordinal 2 gives the pair (0, 2), so column 2 is
        ' written into properties(0).
        For Each kv In indexTranslator.IndexDictionary
            If doTypeCorrection = True Then
                If rData.IsDBNull(kv.Value) = False Then
                    ' CTypeDynamic converts the raw value to the property's type at run time, for
                    ' example an Int64 column into an Integer property. A value that cannot be
                    ' converted throws.
                    properties(kv.Key).SetValue(classToFill, CTypeDynamic(rData.GetValue(kv.Value), properties(kv.Key).PropertyType))
                End If
            Else
                If rData.IsDBNull(kv.Value) = False Then
                    ' Without correction the provider's value is set as it is, so its type must
                    ' already fit the property or SetValue throws.
                    properties(kv.Key).SetValue(classToFill, rData.GetValue(kv.Value))
                End If

            End If
        Next
        Return classToFill
    End Function


    <System.Runtime.CompilerServices.Extension()>
    Public Function ToClass(Of T As New)(rData As Odbc.OdbcDataReader, Optional doTypeCorrection As Boolean = False) As T
        Return ToClass(rData, Activator.CreateInstance(Of T), doTypeCorrection)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function ToClass(Of T As New)(rData As Odbc.OdbcDataReader, classToFill As T, Optional doTypeCorrection As Boolean = False) As T
        Dim properties() As PropertyInfo = GetType(T).GetProperties()
        Dim itrans As New IndexTranslator(rData, properties)
        Return ReadClass(Of T)(rData, classToFill, properties, itrans, doTypeCorrection)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function ToListOfClass(Of T As New)(rData As Odbc.OdbcDataReader, Optional doTypeCorrection As Boolean = False) As List(Of T)
        Dim lsList As New List(Of T)
        Dim properties() As PropertyInfo = GetType(T).GetProperties()
        Dim itrans As New IndexTranslator(rData, properties)
        While rData.Read
            lsList.Add(ReadClass(Of T)(rData, Activator.CreateInstance(Of T), properties, itrans, doTypeCorrection))
        End While
        Return lsList
    End Function

    Private Function ReadClass(Of T As New)(rData As Odbc.OdbcDataReader, classToFill As T, properties() As PropertyInfo, indexTranslator As IndexTranslator, Optional doTypeCorrection As Boolean = False) As T
        For Each kv In indexTranslator.IndexDictionary
            If doTypeCorrection = True Then
                If rData.IsDBNull(kv.Value) = False Then
                    properties(kv.Key).SetValue(classToFill, CTypeDynamic(rData.GetValue(kv.Value), properties(kv.Key).PropertyType))
                End If
            Else
                If rData.IsDBNull(kv.Value) = False Then
                    properties(kv.Key).SetValue(classToFill, rData.GetValue(kv.Value))
                End If
            End If
        Next
        Return classToFill
    End Function


End Module

Public Class IndexTranslator
    Public Sub New(ByVal rData As MySqlDataReader, ByVal properties() As PropertyInfo)
        'MySqlDataReader to ClassField
        For i As Integer = 0 To properties.Count - 1
            ' Read-only properties never enter the dictionary, so ReadClass never tries to set
            ' them.
            If properties(i).CanWrite Then
                For n As Integer = 0 To rData.FieldCount - 1
                    ' Both names are lower-cased before comparing. Exit For keeps the first column
                    ' that matches, if two column names differ only in case.
                    If properties(i).Name.ToLower = rData.GetName(n).ToLower Then
                        prv_indexDictionary.Add(i, n) 'ClassField, rData.GetName(n)
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub

    Public Sub New(ByVal rData As Odbc.OdbcDataReader, ByVal properties() As PropertyInfo)
        'OdbcDataReader to ClassField
        For i As Integer = 0 To properties.Count - 1
            If properties(i).CanWrite Then
                For n As Integer = 0 To rData.FieldCount - 1
                    If properties(i).Name.ToLower = rData.GetName(n).ToLower Then
                        prv_indexDictionary.Add(i, n) 'ClassField, rData.GetName(n)
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Applies the same matching to the ColumnName values of a DataTable, giving positions within
    ''' dt.Columns.
    ''' </summary>
    Public Sub New(ByVal dt As DataTable, ByVal properties() As PropertyInfo)
        For i As Integer = 0 To properties.Count - 1
            If properties(i).CanWrite Then
                For n As Integer = 0 To dt.Columns.Count - 1
                    If properties(i).Name.ToLower = dt.Columns(n).ColumnName.ToLower Then
                        prv_indexDictionary.Add(i, n)
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub

    Private prv_indexDictionary As New Dictionary(Of Integer, Integer)
    Public ReadOnly Property IndexDictionary As Dictionary(Of Integer, Integer)
        Get
            Return prv_indexDictionary
        End Get
    End Property

End Class
