' Four shared functions classify an Int32 account number into one flow-of-funds category:
' operating inflow, reserve inflow, operating outflow or reserve outflow. Each function walks the
' same ordered If/ElseIf chain of ranges and returns a fixed Boolean for the matching range. The
' functions keep no state, so callers may use them in any order or combination. A caller that
' needs the category can call each function in turn and treat a number for which all four return
' False as uncategorized.
Namespace Caliber.CustomReports.PELRAVEL
''' <summary>
''' Four range tables that share the same breakpoints. Any account number is True in at most one of
''' them, and many are True in none (for example 130000–130499, 480000–599999, 700000–799999 and
''' 880000–899999). When a boundary moves, change it in all four functions so the categories stay
''' disjoint.
''' </summary>
Public Class PELRAVELSharedFunctions

#Region "Flow Of Funds Functions"

    ''' <summary>
    ''' True only for 100000–119999, 130500, 200000–219999, 300000–319999 and 400000–479999. Numbers
    ''' below 100000, negative numbers and anything above 979999 reach the Else and return False.
    ''' </summary>
    Public Shared Function IsOperatingInFlow(ByVal acctNum As Int32) As Boolean

        ' The ranges in this chain do not overlap and together cover 100000 through 979999 with no
        ' gap. So each number in that span matches exactly one branch, and reordering the branches
        ' would not change the result. VB's And evaluates both comparisons every time, which has
        ' no effect here because neither comparison has side effects.
        If acctNum >= 100000 And acctNum <= 119999 Then
            Return True
        ElseIf acctNum >= 120000 And acctNum <= 129999 Then
            Return False
        ElseIf acctNum >= 130000 And acctNum <= 130499 Then
            Return False
        ElseIf acctNum = 130500 Then
            Return True
        ElseIf acctNum >= 130501 And acctNum <= 139999 Then
            Return False
        ElseIf acctNum >= 140000 And acctNum <= 140499 Then
            Return False
        ElseIf acctNum = 140500 Then
            Return False
        ElseIf acctNum >= 140501 And acctNum <= 199999 Then
            Return False
        ElseIf acctNum >= 200000 And acctNum <= 219999 Then
            Return True
        ElseIf acctNum >= 220000 And acctNum <= 229999 Then
            Return False
        ElseIf acctNum >= 230000 And acctNum <= 299999 Then
            Return False
        ElseIf acctNum >= 300000 And acctNum <= 319999 Then
            Return True
        ElseIf acctNum >= 320000 And acctNum <= 329999 Then
            Return False
        ElseIf acctNum >= 330000 And acctNum <= 399999 Then
            Return False
        ElseIf acctNum >= 400000 And acctNum <= 479999 Then
            Return True
        ElseIf acctNum >= 480000 And acctNum <= 599999 Then
            Return False
        ElseIf acctNum >= 600000 And acctNum <= 699999 Then
            Return False
        ElseIf acctNum >= 700000 And acctNum <= 799999 Then
            Return False
        ElseIf acctNum >= 800000 And acctNum <= 879999 Then
            Return False
        ElseIf acctNum >= 880000 And acctNum <= 899999 Then
            Return False
        ElseIf acctNum >= 900000 And acctNum <= 979999 Then
            Return False
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' True only for 120000–129999, 140500, 220000–229999, 320000–329999 and 800000–879999. Several
    ''' of these sit right after an operating-inflow range, so 210000 is operating but 225000 is
    ''' reserve.
    ''' </summary>
    Public Shared Function IsReserveInflow(ByVal acctNum As Int32) As Boolean

        ' This is the same chain as IsOperatingInFlow with the True results moved to other ranges,
        ' so a boundary has to be edited here in the same way to keep the two functions from both
        ' returning True.
        If acctNum >= 100000 And acctNum <= 119999 Then
            Return False
        ElseIf acctNum >= 120000 And acctNum <= 129999 Then
            Return True
        ElseIf acctNum >= 130000 And acctNum <= 130499 Then
            Return False
        ElseIf acctNum = 130500 Then
            Return False
        ElseIf acctNum >= 130501 And acctNum <= 139999 Then
            Return False
        ElseIf acctNum >= 140000 And acctNum <= 140499 Then
            Return False
        ElseIf acctNum = 140500 Then
            ' 140500 is the only number from 140000 through 199999 for which any of the four
            ' functions returns True. Its neighbours 140499 and 140501 return False everywhere.
            Return True
        ElseIf acctNum >= 140501 And acctNum <= 199999 Then
            Return False
        ElseIf acctNum >= 200000 And acctNum <= 219999 Then
            Return False
        ElseIf acctNum >= 220000 And acctNum <= 229999 Then
            Return True
        ElseIf acctNum >= 230000 And acctNum <= 299999 Then
            Return False
        ElseIf acctNum >= 300000 And acctNum <= 319999 Then
            Return False
        ElseIf acctNum >= 320000 And acctNum <= 329999 Then
            Return True
        ElseIf acctNum >= 330000 And acctNum <= 399999 Then
            Return False
        ElseIf acctNum >= 400000 And acctNum <= 479999 Then
            Return False
        ElseIf acctNum >= 480000 And acctNum <= 599999 Then
            Return False
        ElseIf acctNum >= 600000 And acctNum <= 699999 Then
            Return False
        ElseIf acctNum >= 700000 And acctNum <= 799999 Then
            Return False
        ElseIf acctNum >= 800000 And acctNum <= 879999 Then
            ' 800000–879999 counts as reserve inflow even though it lies above the outflow range
            ' 600000–699999, so a larger account number does not imply outflow.
            Return True
        ElseIf acctNum >= 880000 And acctNum <= 899999 Then
            Return False
        ElseIf acctNum >= 900000 And acctNum <= 979999 Then
            Return False
        Else
            ' Returns False for out-of-span input in the same way as the other three functions, so
            ' no category ever claims those numbers.
            Return False
        End If

    End Function

    ''' <summary>
    ''' True only for 600000–699999. Every other branch returns False, so only that range changes
    ''' the result.
    ''' </summary>
    Public Shared Function IsOperatingOutflow(ByVal acctNum As Int32) As Boolean

        ' Worked example: 650000 fails the first sixteen tests and matches the 600000–699999
        ' branch, which is the only branch here that returns True.
        If acctNum >= 100000 And acctNum <= 119999 Then
            Return False
        ElseIf acctNum >= 120000 And acctNum <= 129999 Then
            Return False
        ElseIf acctNum >= 130000 And acctNum <= 130499 Then
            Return False
        ElseIf acctNum = 130500 Then
            Return False
        ElseIf acctNum >= 130501 And acctNum <= 139999 Then
            Return False
        ElseIf acctNum >= 140000 And acctNum <= 140499 Then
            Return False
        ElseIf acctNum = 140500 Then
            Return False
        ElseIf acctNum >= 140501 And acctNum <= 199999 Then
            Return False
        ElseIf acctNum >= 200000 And acctNum <= 219999 Then
            Return False
        ElseIf acctNum >= 220000 And acctNum <= 229999 Then
            Return False
        ElseIf acctNum >= 230000 And acctNum <= 299999 Then
            Return False
        ElseIf acctNum >= 300000 And acctNum <= 319999 Then
            Return False
        ElseIf acctNum >= 320000 And acctNum <= 329999 Then
            Return False
        ElseIf acctNum >= 330000 And acctNum <= 399999 Then
            Return False
        ElseIf acctNum >= 400000 And acctNum <= 479999 Then
            Return False
        ElseIf acctNum >= 480000 And acctNum <= 599999 Then
            Return False
        ElseIf acctNum >= 600000 And acctNum <= 699999 Then
            ' The range covers 100000 values, from 600000 through 699999. 599999 matches the
            ' branch above and 700000 matches the branch below, and both return False in every
            ' function.
            Return True
        ElseIf acctNum >= 700000 And acctNum <= 799999 Then
            Return False
        ElseIf acctNum >= 800000 And acctNum <= 879999 Then
            Return False
        ElseIf acctNum >= 880000 And acctNum <= 899999 Then
            Return False
        ElseIf acctNum >= 900000 And acctNum <= 979999 Then
            Return False
        Else
            ' The Else applies to numbers outside 100000–979999, and every branch above also
            ' returns False apart from the outflow range.
            Return False
        End If

    End Function

    ''' <summary>
    ''' True only for 900000–979999. Numbers of 980000 and above return False here and in the other
    ''' three functions.
    ''' </summary>
    Public Shared Function IsReserveOutflow(ByVal acctNum As Int32) As Boolean

        ' Worked example: 950000 passes through twenty branches that return False and matches the
        ' 900000–979999 test. The other three functions return False for it in that same branch.
        If acctNum >= 100000 And acctNum <= 119999 Then
            Return False
        ElseIf acctNum >= 120000 And acctNum <= 129999 Then
            Return False
        ElseIf acctNum >= 130000 And acctNum <= 130499 Then
            Return False
        ElseIf acctNum = 130500 Then
            Return False
        ElseIf acctNum >= 130501 And acctNum <= 139999 Then
            Return False
        ElseIf acctNum >= 140000 And acctNum <= 140499 Then
            Return False
        ElseIf acctNum = 140500 Then
            Return False
        ElseIf acctNum >= 140501 And acctNum <= 199999 Then
            Return False
        ElseIf acctNum >= 200000 And acctNum <= 219999 Then
            Return False
        ElseIf acctNum >= 220000 And acctNum <= 229999 Then
            Return False
        ElseIf acctNum >= 230000 And acctNum <= 299999 Then
            Return False
        ElseIf acctNum >= 300000 And acctNum <= 319999 Then
            Return False
        ElseIf acctNum >= 320000 And acctNum <= 329999 Then
            Return False
        ElseIf acctNum >= 330000 And acctNum <= 399999 Then
            Return False
        ElseIf acctNum >= 400000 And acctNum <= 479999 Then
            Return False
        ElseIf acctNum >= 480000 And acctNum <= 599999 Then
            Return False
        ElseIf acctNum >= 600000 And acctNum <= 699999 Then
            Return False
        ElseIf acctNum >= 700000 And acctNum <= 799999 Then
            Return False
        ElseIf acctNum >= 800000 And acctNum <= 879999 Then
            Return False
        ElseIf acctNum >= 880000 And acctNum <= 899999 Then
            Return False
        ElseIf acctNum >= 900000 And acctNum <= 979999 Then
            ' 979999 is the highest account number for which any of the four functions returns
            ' True. 980000 fails this test and reaches the Else.
            Return True
        Else
            ' The final fallback makes every Int32 input give a defined False instead of leaving
            ' any path without a return value.
            Return False
        End If

    End Function

#End Region

End Class
End Namespace
