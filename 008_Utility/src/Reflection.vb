Imports System.Windows
Imports System.Windows.Forms
Imports System.IO
Imports System.Reflection

Public Class Reflection
    Public Function CreateInstance(ByVal typeName_ As String) As Object
        ' general rule: you do not specify extension but you MUST specify the 
        ' full qualified name of the type
        Dim t As Type = Type.GetType(typeName_)
        Dim o As Object = Activator.CreateInstance(t)
        Return o
    End Function

    Public Overridable Function CreateInstance(ByVal assemblyName_ As String, ByVal typeName_ As String) As Object
        'now consider a fictitious case in which you build your own "component service"
        ' to create instances of required objects. Assume you want to create instances
        ' of the type "Product.Catalog.Book" where the implementation resides in the file
        'C:\YourComponentService\BinM\Product.Catalog.dll (that is your file is deployed
        ' inside the BinM folder under C:\YourComponentService). Here's how you create the instance:
        Dim dllPath As String
        If Directory.Exists(Application.StartupPath + "\\system\\") Then
            dllPath = Application.StartupPath + "\\system\\"
        Else
            dllPath = Application.StartupPath + "\\"
        End If

        Dim dll As Assembly = Assembly.LoadFrom(dllPath + assemblyName_ + ".dll")
        ' note that the name of the assembly and of the namespace differ
        ' unless you agree to take the assembly name as the name of the root namespace
        Dim o As Object = dll.CreateInstance(assemblyName_ + "." + typeName_)
        Return o
    End Function
End Class
