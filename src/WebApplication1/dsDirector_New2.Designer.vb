'''<summary>
'''Represents a strongly typed in-memory cache of data; its Director table comes from the
'''adapter's Table->Director mapping when it is filled.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class dsDirector_New2
    Inherits Global.System.Data.DataSet
End Class
