Imports System.Windows.Controls

Partial Public Class AssetTreeControl

End Class
