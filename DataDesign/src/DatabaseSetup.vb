' Before any test in the assembly runs, deploys the database project and then fills it with
' generated data, in that order.
Imports Microsoft.VisualStudio.TestTools.UnitTesting
Imports Microsoft.VisualStudio.TeamSystem.Data.UnitTesting

<TestClass()>
Public Class DatabaseSetup
    <AssemblyInitialize()>
    Public Shared Sub InitializeAssembly(ByVal ctx As TestContext)
        DatabaseTestClass.TestService.DeployDatabaseProject()
        DatabaseTestClass.TestService.GenerateData()
    End Sub
End Class
