Imports System.Threading
Imports Microsoft.Win32
Imports System.Runtime.InteropServices.Marshal

Partial Public Class Mainform
    Inherits System.Windows.Forms.Form

End Class
