Imports Xunit
Imports KernelRegistry

''' <summary>
''' Works on HKEY_CURRENT_USER under one fixed test key, which the Finally removes whatever the
''' asserts do.
''' </summary>
Public Class RegistryTests
    Private Const TestKey As String = "Software\Velvotro\kr_test"

    <Fact>
    Public Sub ValuesWrittenUnderANewKeyReadBackSinglyAndAsAList()
        Dim root = KernelRegistry.Enums.enmRegRoot.HKEY_CURRENT_USER
        Try
            RegistryServices.RegCreateKey(root, TestKey & "\sub")
            RegistryServices.RegWriteValue(root, TestKey, "name", RegObj.RegValueType.SZ, "Velvotro")
            RegistryServices.RegWriteValue(root, TestKey, "count", RegObj.RegValueType.REG_DWORD, 7)

            Assert.True(RegistryServices.RegLeafExists(root, TestKey & "\sub"))
            Assert.Equal("Velvotro", RegistryServices.RegReadValue(root, TestKey, "name"))
            Assert.Equal(7, RegistryServices.RegReadValue(root, TestKey, "count"))
            Assert.Equal(New Object() {"sub"}, RegistryServices.RegReadKeys(root, TestKey))
            Dim list As Object(,) = RegistryServices.RegReadValueList(root, TestKey)
            Dim pairs As New Dictionary(Of String, Object)
            ' RegReadValueList gives a 2-D array with names in row 0 and data in row 1, one column
            ' per value; with two values GetUpperBound(1) is 1, so columns 0 and 1 are read.
            For i = 0 To list.GetUpperBound(1)
                pairs.Add(list(0, i), list(1, i))
            Next
            Assert.Equal(2, pairs.Count)
            Assert.Equal("Velvotro", pairs("name"))
            Assert.Equal(7, pairs("count"))

            RegistryServices.RegDeleteValue(root, TestKey, "name")
            Assert.Null(RegistryServices.RegReadValue(root, TestKey, "name"))
        Finally
            ' Passing False makes DeleteSubKeyTree skip a missing key, so cleanup does not throw
            ' when creating the key failed.
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(TestKey, False)
        End Try
    End Sub
End Class
