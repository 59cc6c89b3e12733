Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Printing

Partial Public Class frmPre_Presupuesto

    Inherits System.Windows.Forms.Form
#Region " Código generado por el Diseñador de Windows Forms "

#End Region

End Class
