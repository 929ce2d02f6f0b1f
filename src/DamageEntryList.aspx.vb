Imports System.Data.SqlClient
Imports System.Web.Services
Imports System.Web.HttpContext

Partial Class Laundry_DamageEntryList
    Inherits System.Web.UI.Page
End Class
