' Component editor for OPCStatesIOn that shows one page, ppBasicsN, and opens on it, because index
' 0 is that page.
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design

Public Class StateSelectorEditor
    Inherits WindowsFormsComponentEditor

    Protected Overrides Function GetComponentEditorPages() As System.Type()
        Return New System.Type() { _
            GetType(ppBasicsN) _
        }

    End Function

    Protected Overrides Function GetInitialComponentEditorPageIndex() As Integer
        Return 0
    End Function

End Class
