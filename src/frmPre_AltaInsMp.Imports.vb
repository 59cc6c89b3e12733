Imports System.Data.SqlClient
Imports System.Math
Imports System.Management

Partial Public Class frmPre_AltaInsMp
    Inherits System.Windows.Forms.Form

End Class
