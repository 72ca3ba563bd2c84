''' <summary>
''' Only the leave callbacks for chapters and static chapters belong to this contract.
''' </summary>
Public Interface DocumentVisitor
    Sub LeaveChapter()
    Sub LeaveStaticChapter()

End Interface
