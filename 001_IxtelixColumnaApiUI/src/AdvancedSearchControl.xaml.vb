Imports System.Windows.Controls


Partial Public Class AdvancedSearchControl

End Class
