Namespace RhinoNestTools
Partial Public Class License

    ''' <summary>
    ''' The evaluation key and the registry value names that the licence's setters write, so the
    ''' stored values load back.
    ''' </summary>
    Friend NotInheritable Class AnimalsPark
        Friend Const Feed As String = DefaultProductKey
        Friend Const Food As String = "UserName"
        Friend Const Water As String = "Company"
        Friend Const Bakery As String = "Email"
        Friend Const Restaurant As String = "Phone"
        Friend Const Education As String = "Country"
        Friend Const Legal As String = "ProductKey"
        Friend Const Competition As String = "ComputerKey"
    End Class
End Class
End Namespace
