''' <summary>
''' Runs automated actions on one document from typed parameters.
''' </summary>
Public Interface IExecuteActionsOnSingleDoc
    Sub Step_6_ExecuteActionsOnSingleDocId_Part_A(ByVal oAutomationHelper_TypedParametersSet As AutomationHelper_TypedParametersSet)
End Interface
