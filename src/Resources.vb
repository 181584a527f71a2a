' Loads an icon embedded in the running assembly, using the manifest resource named after the
' assembly name followed by a dot and iconName.
Imports System.Reflection
Imports System.Drawing

Public Class Resources
  Public Shared Function GetIcon(ByVal iconName As String) As Icon
    Dim namespaceName As String = System.Reflection.Assembly.GetExecutingAssembly() _
                                    .GetName().Name
    Return New Icon(System.Reflection.Assembly.GetExecutingAssembly() _
                                    .GetManifestResourceStream(String.Format("{0}.{1}", _
                                     namespaceName, _
                                     iconName)))
  End Function
End Class
