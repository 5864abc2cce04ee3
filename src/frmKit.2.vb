Option Explicit On
Imports System.Data.SqlServerCe

Partial Public Class frmKit

    Inherits System.Windows.Forms.Form


#Region " Код декомпозиции, созданный конструктором форм Windows "

#End Region

End Class
