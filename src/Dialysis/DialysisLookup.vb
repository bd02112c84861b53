Imports System.Data
Imports System.Web
Imports System.Web.Script.Serialization
Imports Cylaza.Mediware.CAS.Domain

''' <summary>
''' The request form's pick lists, as its autocomplete fields read them: {"suggestions": [{"value": description,
''' "data": code}, ...]}. "list" names the master, "query" is the text typed, "ac" the anticoagulant whose types
''' are listed.
''' </summary>
Public Class DialysisLookup
    Implements IHttpHandler

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim bll As New DialysisBLL()
        Dim text As String = context.Request("query")
        Dim table As DataTable
        Select Case context.Request("list")
            Case "frequency" : table = bll.GetDialysisFrequencies(text)
            Case "dialysistype" : table = bll.GetDialysisTypes(text)
            Case "dialysatetype" : table = bll.GetDialysateTypes(text)
            Case "anticoagulant" : table = bll.GetAnticoagulants(text)
            Case "anticoagulanttype" : table = bll.GetAnticoagulantTypes(context.Request("ac"), text)
            Case Else
                context.Response.StatusCode = 400
                Return
        End Select
        Dim suggestions = table.Rows.Cast(Of DataRow)().Select(Function(row) New With {.value = row(1), .data = row(0)}).ToArray()
        context.Response.ContentType = "application/json"
        context.Response.Write(New JavaScriptSerializer().Serialize(New With {suggestions}))
    End Sub

End Class
