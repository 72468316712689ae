' Stand-in for the third-party Prodige.Drawing library: only the root component type of its picture
' designer, which the add-in recognises as a designable root. No drawing is done here.
Namespace Prodige.Drawing
    Public Class Picture
        Inherits System.ComponentModel.Component
    End Class
End Namespace
