Imports System.Data.SqlClient
Imports System.Data.SqlServerCe


Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills the form-level caption, value, balance and help fields for the function chosen by
    ''' intFunctionRef (1 to 13), then calls UpdateFinParams. Each call overwrites what the previous
    ''' selection set, except value slots the new function does not assign.
    ''' </summary>
    Private Sub Set_Up()

        ' The Try covers the whole Select and the UpdateFinParams call. Errors from either are
        ' reported by the same message box.
        Try


            ' intFunctionRef selects one of 13 layouts. Any other value matches no Case, so no
            ' description, caption, value, balance or help string is changed, and UpdateFinParams
            ' still runs on whatever the previous selection left.
            Select Case intFunctionRef


                ' Cases 1, 5 and 13 are the only functions that fill all five value slots. The
                ' other cases leave one or more trailing slots untouched.
                Case 1

                    ' strTempDesc is a form-level field that each matched Case overwrites with its
                    ' own text before passing it to GiveDescription. After Set_Up returns, it
                    ' holds the description of the last Case that ran. The line continuations make
                    ' the whole description one assignment. Each vbNewLine & vbNewLine pair leaves
                    ' one blank line between the sections of the displayed text.
                    strTempDesc = "This method specifies the depreciation of an asset for a specific time period using the double-declining balance method." & vbNewLine & vbNewLine & _
                                  "Parameters:" & vbNewLine & vbNewLine & _
                                  "Cost : specifies the initial cost of an asset." & vbNewLine & vbNewLine & _
                                  "Salvage : Specifies the value of an asset at the end of its useful life." & vbNewLine & vbNewLine & _
                                  "Life : Specifies the length of the useful life of an asset." & vbNewLine & vbNewLine & _
                                  "Period : Specifies the period for which asset depreciation is calculated." & vbNewLine & vbNewLine & _
                                  "Factor : Specifies the rate at which the balance declines." & vbNewLine & vbNewLine & _
                                  "Returned Value: Result of the DDB calculation." & vbNewLine & vbNewLine & _
                                  "Remarks: " & vbNewLine & _
                                  "You must express the life and period parameters in the same units. For example, if you specify life in months, you must also specify period in months. All parameters must be positive numbers." & vbNewLine & _
                                  "The DDB function uses the following formula to calculate depreciation for a specified period. Depreciation / period = ((cost – salvage) * factor) / life"

                    ' The description is passed on before the captions and values are set. It has
                    ' therefore already been handed over even if a later FormatNumber call fails.
                    GiveDescription(strTempDesc)

                    ' Captions strLblVariable1Desc to 5Desc pair with values strLblVariable1 to 5
                    ' by number. Reordering one without the other, or without Variable_Help, puts
                    ' a value under the wrong caption.
                    strLblVariable1Desc = "Cost(+ve)"
                    ' The "(+ve)" suffix on the cost and salvage captions is the only place where
                    ' the description's positive-number rule reaches the input captions. This
                    ' routine does not look at the sign of the stored values at (1, 1) and (1, 2);
                    ' it formats whatever is stored there.
                    strLblVariable2Desc = "Salvage(+ve)"
                    ' The hints pair a life and a period in the same unit, as the description
                    ' requires. A life of 60 months with period 12 asks for the twelfth month's
                    ' depreciation.
                    strLblVariable3Desc = "Life e.g. 60"
                    ' Slot 4 holds the period number and is formatted exactly as stored. A stored
                    ' period of 12 beside a life of 60 appears as "12.000000" under this caption
                    ' and "60.000000" under the life caption.
                    strLblVariable4Desc = "Period e.g. 12"
                    ' Factor is the only slot 5 caption among the three depreciation layouts.
                    ' Straight-line and sum-of-years digits leave slot 5 with a blank caption. The
                    ' help calls the factor optional, but its stored value at (1, 5) is still
                    ' formatted and shown like the other four inputs.
                    strLblVariable5Desc = "Factor"


                    ' Each input is shown with FormatNumber(value, 6, True, False, False). That
                    ' gives six decimals, a leading zero before the point, a minus sign rather
                    ' than parentheses for negatives, and no digit grouping. The decimal separator
                    ' follows the current culture. For example, 0.1/12 shows as "0.008333", -2500
                    ' as "-2500.000000", and 1234567.5 as "1234567.500000". A stored value that
                    ' cannot be converted to a number makes FormatNumber throw, which ends the
                    ' routine in the Catch.
                    strLblVariable1 = FormatNumber(Fn_Variable_Values2(1, 1), 6, TriState.True, TriState.False, TriState.False)
                    ' Fn_Variable_Values2 is indexed as (function number, slot number), so row 1
                    ' is read only by this Case. Each function's inputs therefore stay separate
                    ' while the user switches between functions. The row index has to match the
                    ' Case number. A copied Case block that keeps the old row would show another
                    ' function's numbers under these captions. An index the array cannot accept
                    ' throws, which ends the routine in the Catch.
                    strLblVariable2 = FormatNumber(Fn_Variable_Values2(1, 2), 6, TriState.True, TriState.False, TriState.False)
                    ' Slot 3 holds the life. Six decimals are forced even for whole counts, so a
                    ' stored life of 60 appears as "60.000000".
                    strLblVariable3 = FormatNumber(Fn_Variable_Values2(1, 3), 6, TriState.True, TriState.False, TriState.False)
                    strLblVariable4 = FormatNumber(Fn_Variable_Values2(1, 4), 6, TriState.True, TriState.False, TriState.False)
                    ' Slot 5 is written here from (1, 5). Whatever text strLblVariable5 held from
                    ' the previously selected function is therefore replaced when this function is
                    ' chosen.
                    strLblVariable5 = FormatNumber(Fn_Variable_Values2(1, 5), 6, TriState.True, TriState.False, TriState.False)

                    ' The balance is read from Fn_Variable_Values_Balance using the same number as
                    ' the Case. It is formatted like the inputs, so switching functions shows that
                    ' function's own stored balance.
                    strFinCalcBalance = FormatNumber(Fn_Variable_Values_Balance(1), 6, TriState.True, TriState.False, TriState.False)

                    ' Variable_Help(1) to (5) run in the same order as strLblVariable1 to 5, so
                    ' entry n is the help for input n. Every Case writes all five entries and
                    ' clears unused ones to an empty string, so help from a previously chosen
                    ' function never remains.
                    Variable_Help(1) = "Cost: The initial cost of an asset."
                    ' The Variable_Help strings have no link to the captions other than their
                    ' index. The name at the start of each entry, such as "Cost:", is what shows
                    ' the user which input the entry describes.
                    Variable_Help(2) = "Salvage: The value of an asset at the end of its useful life. "
                    Variable_Help(3) = "Life: The length of the useful life of an asset."
                    Variable_Help(4) = "Period: The period for which asset depreciation is calculated."
                    ' The help marks the factor as optional, but this routine supplies no default
                    ' for it. It shows whatever number is stored at (1, 5), for example "2.000000"
                    ' for a stored factor of 2.
                    Variable_Help(5) = "Factor: Optional. The rate at which the balance declines."

                ' Net present value takes the rate in slot 1 and the cash flows in slot 2. Only
                ' these two slots are assigned below.
                Case 2

                    ' The net present value description ends with a single vbNewLine, so the text
                    ' passed on finishes with a line break after the last remark.
                    strTempDesc = "This method specifies the net present value of an investment based on a series of periodic cash flows, such as payments and receipts, and a discount rate." & vbNewLine & vbNewLine & _
                                      "Parameters:" & vbNewLine & vbNewLine & _
                                      "Rate:" & vbNewLine & _
                                      "Specifies the discount rate over the length of the period, expressed as a decimal." & vbNewLine & vbNewLine & _
                                      "Values:" & vbNewLine & _
                                      "Specify the cash flow values. The array must contain at least one negative value (a payment) and one positive value (a receipt)." & vbNewLine & vbNewLine & _
                                      "Remarks:" & vbNewLine & vbNewLine & _
                                      "The net present value of an investment is the current value of a future series of payments and receipts." & vbNewLine & _
                                      "The NPV method uses the order of values within the array to interpret the order of payments and receipts. Be sure to enter your payment and receipt values in the correct sequence." & vbNewLine & _
                                      "The NPV investment begins one period before the date of the first cash flow value and ends with the last cash flow value in the array." & vbNewLine & _
                                      "The net present value calculation is based on future cash flows. If your first cash flow occurs at the beginning of the first period, the first value must be added to the value returned by NPV and must not be included in the cash flow values of values." & vbNewLine & _
                                      "The NPV method is similar to the PV method (present value) except that the PV method enables cash flows to begin either at the end or the beginning of a period. Unlike the variable NPV cash flow values, PV cash flows must be fixed throughout the investment." & vbNewLine

                    ' As in every Case, GiveDescription is called before any FormatNumber call for
                    ' this function. A bad stored value here therefore still leaves the new
                    ' description in place.
                    GiveDescription(strTempDesc)

                    ' The rate is entered as a decimal, so 10 percent is 0.1 and shows as
                    ' "0.100000" after formatting.
                    strLblVariable1Desc = "Rate eg 0.1(10%)"
                    ' The caption names a series of cash flows, but this routine reads only the
                    ' one number stored at (2, 2) for slot 2.
                    strLblVariable2Desc = "Cash Flow Values"
                    ' Unused captions are set to a single space rather than an empty string. The
                    ' value slots beside them are left unchanged.
                    strLblVariable3Desc = " "
                    ' Net present value and internal rate of return use only two inputs, so both
                    ' blank slots 3 to 5. The three-input layouts, modified internal rate of
                    ' return and straight-line depreciation, blank slots 4 and 5.
                    strLblVariable4Desc = " "
                    strLblVariable5Desc = " "


                    ' Only slots 1 and 2 are filled for this function. strLblVariable3 to 5 are
                    ' not assigned here and keep whatever text they held from the previously
                    ' selected function. Their captions above are set to a single space.
                    strLblVariable1 = FormatNumber(Fn_Variable_Values2(2, 1), 6, TriState.True, TriState.False, TriState.False)
                    ' Slot 2 shows the single stored cash-flow number. Because parentheses for
                    ' negatives are turned off, a stored payment of -1000 appears as
                    ' "-1000.000000" rather than "(1000.000000)".
                    strLblVariable2 = FormatNumber(Fn_Variable_Values2(2, 2), 6, TriState.True, TriState.False, TriState.False)


                    ' The net present value balance comes from entry 2 of
                    ' Fn_Variable_Values_Balance. A balance last stored for this function
                    ' reappears unchanged when it is chosen again, even after other functions have
                    ' been shown.
                    strFinCalcBalance = FormatNumber(Fn_Variable_Values_Balance(2), 6, TriState.True, TriState.False, TriState.False)

                    ' The rate help repeats the decimal rule from the caption. Ten percent is
                    ' entered as 0.1, so a stored 10 would be shown as "10.000000" and read as one
                    ' thousand percent.
                    Variable_Help(1) = "Rate: The discount rate over the length of the period, expressed as a decimal. "
                    ' The values help refers to a V+ button for adding further cash flows. This
                    ' routine only sets that text; it still formats a single value for slot 2.
                    Variable_Help(2) = "Values: The cash flow values. You must enter at least one negative value (a payment) and one positive value (a receipt). Use the V+ button to add values."
                    ' Unused help entries are cleared to empty strings, whereas the unused
                    ' captions above get a single space. The two kinds of blank differ.
                    Variable_Help(3) = ""
                    Variable_Help(4) = ""
                    Variable_Help(5) = ""

                ' Future value uses rate, NPer, payment and present value in slots 1 to 4. The
                ' help marks present value as optional, with 0 assumed.
                Case 3

                    ' The future value description lists Rate, NPer, Pmt and PV in the same order
                    ' as slots 1 to 4 below, so the nth parameter in the text is the nth input
                    ' slot.
                    strTempDesc = "This method specifies the future value of an annuity based on periodic fixed payments and a fixed interest rate." & vbNewLine & vbNewLine & _
                                  "Parameters" & vbNewLine & vbNewLine & _
                                  "Rate:" & vbNewLine & _
                                  "Specifies the interest rate per period." & vbNewLine & vbNewLine & _
                                  "NPer:" & vbNewLine & _
                                  "Specifies the total number of payment periods in the annuity." & vbNewLine & vbNewLine & _
                                  "Pmt:" & vbNewLine & _
                                  "Specifies the payment to be made each period." & vbNewLine & vbNewLine & _
                                  "PV:" & vbNewLine & _
                                  "specifies the present value, or lump sum, of a series of future payments." & vbNewLine & vbNewLine & _
                                  "Remarks:" & vbNewLine & _
                                  "Calculate rate and nper parameters using payment periods expressed in identical units. For example, if you calculate rate using months, you must calculate nper using months." & vbNewLine & _
                                  "For all parameters, negative numbers represent cash paid out and positive numbers represent cash received." & vbNewLine

                    ' GiveDescription again receives the text first, before any caption or value
                    ' of the future value layout is changed.
                    GiveDescription(strTempDesc)

                    ' A monthly rate for a 10 percent annual loan, entered as 0.0083, appears in
                    ' slot 1 as "0.008300".
                    strLblVariable1Desc = "Rate eg 0.1(10%)"
                    ' A four-year loan paid monthly has an NPer of 48, which this slot shows as
                    ' "48.000000".
                    strLblVariable2Desc = "NPer(No. Periods)"
                    ' By the sign rule in the description, a monthly deposit of 200 is stored as
                    ' -200 and shown as "-200.000000".
                    strLblVariable3Desc = "Payment each period"
                    ' Present value sits in slot 4 for future value. The present value layout
                    ' (Case 6) puts future value in that same slot.
                    strLblVariable4Desc = "Present Value"
                    ' Slot 5 gets a blank caption. Its value text is not touched in this Case.
                    strLblVariable5Desc = " "

                    ' Slots 1 to 4 are assigned here. Slot 5 is not written and keeps the previous
                    ' function's text.
                    strLblVariable1 = FormatNumber(Fn_Variable_Values2(3, 1), 6, TriState.True, TriState.False, TriState.False)
                    strLblVariable2 = FormatNumber(Fn_Variable_Values2(3, 2), 6, TriState.True, TriState.False, TriState.False)
                    strLblVariable3 = FormatNumber(Fn_Variable_Values2(3, 3), 6, TriState.True, TriState.False, TriState.False)
                    ' Slot 4 is the last value written for future value, so the value read from
                    ' (3, 5), if any, is never shown for this function.
                    strLblVariable4 = FormatNumber(Fn_Variable_Values2(3, 4), 6, TriState.True, TriState.False, TriState.False)

                    ' The future value balance comes from entry 3 of Fn_Variable_Values_Balance
                    ' and uses the same six-decimal format as the inputs.
                    strFinCalcBalance = FormatNumber(Fn_Variable_Values_Balance(3), 6, TriState.True, TriState.False, TriState.False)

                    Variable_Help(1) = "Rate: Specifies the interest rate per period."
                    Variable_Help(2) = "NPer: Specifies the total number of payment periods in the annuity."
                    Variable_Help(3) = "PMT: Specifies the payment to be made each period."
                    ' The help says present value defaults to 0 when omitted. This routine itself
                    ' formats whatever is stored at (3, 4), so a stored 0 shows as "0.000000".
                    Variable_Help(4) = "PV: Optional. Specifies the present value, or lump sum, of a series of future payments. If omitted, 0 is assumed."
                    Variable_Help(5) = ""

                ' Payment uses rate, NPer, present value and future value in slots 1 to 4. The
                ' help marks future value as optional, with 0 assumed.
                Case 4

                    ' The payment description carries the car-loan examples, 0.1/12 for the rate
                    ' and 4 X 12 for the periods. Help entries 1 and 2 below repeat those examples
                    ' word for word.
                    strTempDesc = "This method specifies the payment for an annuity based on periodic fixed payments and a fixed interest rate." & vbNewLine & vbNewLine & _
                                  "Parameters:" & vbNewLine & vbNewLine & _
                                  "Rate:" & vbNewLine & _
                                  "Specifies the interest rate per period. For example, if you obtain a car loan at an annual percentage rate (APR) of 10 percent and make monthly payments, the rate per period is 0.1/12, or 0.0083." & vbNewLine & vbNewLine & _
                                  "NPer:" & vbNewLine & _
                                  "Specifies the total number of payment periods in the annuity. For example, if you make monthly payments on a four-year car loan, your loan has a total of 4 X 12 (or 48) payment periods." & vbNewLine & vbNewLine & _
                                  "PV:" & vbNewLine & _
                                  "Specifies the present value, or lump sum, that a series of payments to be paid in the future is worth now. For example, when you borrow money to buy a car, the loan amount is the present value to the lender of the monthly car payments you will make." & vbNewLine & vbNewLine & _
                                  "FV:" & vbNewLine & _
                                  "Specifies the future value or cash balance you want after you have made the final payment. For example, the future value of a loan is $0 because that is its value after the final payment. However, if you want to save $50,000 over 18 years for a child's education, then $50,000 is the future value. If fv is omitted, 0 is assumed." & vbNewLine & vbNewLine & _
                                  "Remarks:" & vbNewLine & _
                                  "An annuity is a series of fixed cash payments made over a period of time. An annuity can be a loan, such as a home mortgage, or an investment, such as a monthly savings plan." & vbNewLine & _
                                  "The rate and nper parameters must be calculated using payment periods expressed in the same units. For example, if rate is calculated using months, nper also must be calculated using months." & vbNewLine & _
                                  "For all parameters, cash paid out, such as deposits to savings, is represented by negative numbers; cash received, such as dividend checks, is represented by positive numbers." & vbNewLine

                    ' The description is handed over before the payment layout's captions are set,
                    ' the same order as in the other Cases.
                    GiveDescription(strTempDesc)

                    ' The payment layout has no payment slot because the payment is what this
                    ' function produces. Slots 3 and 4 hold present and future value instead.
                    strLblVariable1Desc = "Rate eg 0.1(10%)"
                    strLblVariable2Desc = "NPer(No. Periods)"
                    strLblVariable3Desc = "Present Value"
                    strLblVariable4Desc = "Future Value"
                    ' Slot 5 is blank for payment. Its value text stays as the previously selected
                    ' function left it.
                    strLblVariable5Desc = " "

                    ' Slots 1 to 4 are assigned here. Slot 5 is not written and keeps the previous
                    ' function's text.
                    strLblVariable1 = FormatNumber(Fn_Variable_Values2(4, 1), 6, TriState.True, TriState.False, TriState.False)
                    ' In the car-loan example, the stored rate 0.0083 and NPer 48 appear as
                    ' "0.008300" and "48.000000" in slots 1 and 2.
                    strLblVariable2 = FormatNumber(Fn_Variable_Values2(4, 2), 6, TriState.True, TriState.False, TriState.False)
                    strLblVariable3 = FormatNumber(Fn_Variable_Values2(4, 3), 6, TriState.True, TriState.False, TriState.False)
                    ' Digit grouping is off, so the $50,000 savings target from the help text,
                    ' stored as 50000, appears here as "50000.000000" with no thousands separator.
                    strLblVariable4 = FormatNumber(Fn_Variable_Values2(4, 4), 6, TriState.True, TriState.False, TriState.False)

                    ' The payment balance is entry 4 of Fn_Variable_Values_Balance, which matches
                    ' the Case number as in the other Cases.
                    strFinCalcBalance = FormatNumber(Fn_Variable_Values_Balance(4), 6, TriState.True, TriState.False, TriState.False)

                    Variable_Help(1) = "Rate: Specifies the interest rate per period. For example, if you obtain a car loan at an annual percentage rate (APR) of 10 percent and make monthly payments, the rate per period is 0.1/12, or 0.0083."
                    Variable_Help(2) = "NPer: Specifies the total number of payment periods in the annuity. For example, if you make monthly payments on a four-year car loan, your loan has a total of 4 X 12 (or 48) payment periods."
                    Variable_Help(3) = "PV: Specifies the present value, or lump sum, that a series of payments to be paid in the future is worth now. For example, when you borrow money to buy a car, the loan amount is the present value to the lender of the monthly car payments you will make. "
                    ' Only the help marks future value as optional with 0 assumed. Slot 4 still
                    ' shows whatever number is stored at (4, 4).
                    Variable_Help(4) = "FV: Optional. Specifies the future value or cash balance you want after you have made the final payment. For example, the future value of a loan is $0 because that is its value after the final payment. However, if you want to save $50,000 over 18 years for a child's education, then $50,000 is the future value. If fv is omitted, 0 is assumed."
                    Variable_Help(5) = ""

                ' Interest payment uses rate, period, NPer, present value and future value in
                ' slots 1 to 5. Because slot 5 is written here, this function replaces any
                ' leftover value text in strLblVariable5.
                Case 5

                    ' This description and the principal payment description in Case 13 list the
                    ' same five parameters in the same order, matching the slot order used by both
                    ' Cases.
                    strTempDesc = "This method specifies the interest payment for a specified period of an annuity based on periodic fixed payments and a fixed interest rate." & vbNewLine & vbNewLine & _
                                  "Parameters:" & vbNewLine & vbNewLine & _
                                  "Rate:" & vbNewLine & _
                                  "Specifies the interest rate per period." & vbNewLine & vbNewLine & _
                                  "per:" & vbNewLine & _
                                  "Specifies the payment period in the range from 1 through nper." & vbNewLine & vbNewLine & _
                                  "NPer:" & vbNewLine & _
                                  "Specifies the total number of payment periods in the annuity." & vbNewLine & vbNewLine & _
                                  "PV:" & vbNewLine & _
                                  "Specifies the present value, or value today, of a series of future payments or receipts." & vbNewLine & vbNewLine & _
                                  "FV:" & vbNewLine & _
                                  "Specifies the future value or cash balance after a final payment." & vbNewLine & vbNewLine & _
                                  "Remarks:" & vbNewLine & _
                                  "Calculate the rate and nper parameters using payment periods expressed in identical units. For all parameters, negative numbers represent cash paid out and positive numbers represent cash received." & vbNewLine

                    ' GiveDescription is called before the five captions for interest payment are
                    ' set.
                    GiveDescription(strTempDesc)

                    strLblVariable1Desc = "Rate eg 0.1(10%)"
                    ' Slot 2 is the period number and slot 3 the total count. Per the help text
                    ' the period lies in 1 to NPer, for example 12 with an NPer of 48. That range
                    ' is stated only in the caption and help text.
                    strLblVariable2Desc = "Period 1 to NPer"
                    ' NPer moves to slot 3 here because slot 2 holds the period number. In the
                    ' future value, payment and present value layouts, NPer is slot 2.
                    strLblVariable3Desc = "NPer(No. Periods)"
                    strLblVariable4Desc = "Present Value"
                    ' Future value sits in slot 5 here. The annuity layouts without a period
                    ' number keep it in slot 4.
                    strLblVariable5Desc = "Future Value"

                    strLblVariable1 = FormatNumber(Fn_Variable_Values2(5, 1), 6, TriState.True, TriState.False, TriState.False)
                    strLblVariable2 = FormatNumber(Fn_Variable_Values2(5, 2), 6, TriState.True, TriState.False, TriState.False)
                    ' Slot 3 holds the total count. With NPer 48, a period of 12 in slot 2 lies
                    ' inside the stated range 1 to 48.
                    strLblVariable3 = FormatNumber(Fn_Variable_Values2(5, 3), 6, TriState.True, TriState.False, TriState.False)
                    strLblVariable4 = FormatNumber(Fn_Variable_Values2(5, 4), 6, TriState.True, TriState.False, TriState.False)
                    ' strLblVariable5 is assigned from (5, 5), so this function needs a
                    ' convertible value in that position as well. A non-numeric one throws, and
                    ' UpdateFinParams is then skipped.
                    strLblVariable5 = FormatNumber(Fn_Variable_Values2(5, 5), 6, TriState.True, TriState.False, TriState.False)

                    ' The interest payment balance is entry 5 of Fn_Variable_Values_Balance.
                    strFinCalcBalance = FormatNumber(Fn_Variable_Values_Balance(5), 6, TriState.True, TriState.False, TriState.False)

                    Variable_Help(1) = "Rate: Specifies the interest rate per period."
                    ' The 1 to NPer range for the period appears only in this help text and in the
                    ' caption.
                    Variable_Help(2) = "Per: Specifies the payment period in the range from 1 through nper."
                    Variable_Help(3) = "NPer: Specifies the total number of payment periods in the annuity."
                    Variable_Help(4) = "PV: Specifies the present value, or value today, of a series of future payments or receipts. "
                    ' The help marks future value as optional, while present value in entry 4 has
                    ' no such note.
                    Variable_Help(5) = "FV: Optional. Specifies the future value or cash balance after a final payment. "

                ' Present value uses rate, NPer, payment and future value in slots 1 to 4.
                ' Compared with the future value layout, slot 4 holds the future value instead of
                ' the present value.
                Case 6

                    ' Present value mirrors future value, listing Rate, NPer, Pmt and FV. Future
                    ' value takes the place that present value has in the future value layout.
                    strTempDesc = "This method specifies the present value of an annuity based on periodic fixed payments, to be paid in the future, and a fixed interest rate." & vbNewLine & vbNewLine & _
                                  "Parameters:" & vbNewLine & vbNewLine & _
                                  "Rate:" & vbNewLine & _
                                  "Specifies the interest rate per period." & vbNewLine & vbNewLine & _
                                  "NPer:" & vbNewLine & _
                                  "Specifies the total number of payment periods in the annuity." & vbNewLine & vbNewLine & _
                                  "Pmt:" & vbNewLine & _
                                  "Specifies the payment to be made each period." & vbNewLine & vbNewLine & _
                                  "FV" & vbNewLine & _
                                  "Specifies the future value or cash balance you want after you have made the final payment. If fv is omitted, 0 is assumed." & vbNewLine & vbNewLine & _
                                  "Remarks:" & vbNewLine & _
                                  "The rate and nper parameters must be calculated using payment periods expressed in the same units. For example, if rate is calculated using months, nper also must be calculated using months." & vbNewLine & _
                                  "For all parameters, cash paid out is represented by negative numbers; cash received is represented by positive numbers."

                    ' GiveDescription receives the present value text before the captions and
                    ' values change.
                    GiveDescription(strTempDesc)

                    strLblVariable1Desc = "Rate eg 0.1(10%)"
                    strLblVariable2Desc = "NPer(No. Periods)"
                    ' Slot 3 is the periodic payment, as in the future value layout. A monthly
                    ' payment of 300 paid out is stored as -300 and shown as "-300.000000".
                    strLblVariable3Desc = "Payment each period"
                    ' Future value takes slot 4, the slot the future value layout uses for present
                    ' value. Reading slot 4 therefore means different things for these two
                    ' functions.
                    strLblVariable4Desc = "Future Value"
                    ' Slot 5 gets a blank caption, and its value text is not written in this Case.
                    strLblVariable5Desc = " "

                    ' Slots 1 to 4 are assigned here. Slot 5 is not written and keeps the previous
                    ' function's text.
                    strLblVariable1 = FormatNumber(Fn_Variable_Values2(6, 1), 6, TriState.True, TriState.False, TriState.False)
                    strLblVariable2 = FormatNumber(Fn_Variable_Values2(6, 2), 6, TriState.True, TriState.False, TriState.False)
                    strLblVariable3 = FormatNumber(Fn_Variable_Values2(6, 3), 6, TriState.True, TriState.False, TriState.False)
                    ' Slot 4 is the last value written for present value. Reading from (6, 4)
                    ' keeps the row in step with Case 6.
                    strLblVariable4 = FormatNumber(Fn_Variable_Values2(6, 4), 6, TriState.True, TriState.False, TriState.False)

                    ' The present value balance is entry 6 of Fn_Variable_Values_Balance.
                    strFinCalcBalance = FormatNumber(Fn_Variable_Values_Balance(6), 6, TriState.True, TriState.False, TriState.False)

                    Variable_Help(1) = "Rate: Specifies the interest rate per period. "
                    Variable_Help(2) = "NPer: Specifies the total number of payment periods in the annuity. "
                    Variable_Help(3) = "PMT: Specifies the payment to be made each period."
                    ' Entry 4 is the future value help and carries the same "If fv is omitted, 0
                    ' is assumed" note as the description.
                    Variable_Help(4) = "FV: Optional. Specifies the future value or cash balance you want after you have made the final payment. If fv is omitted, 0 is assumed."
                    Variable_Help(5) = ""

                ' Internal rate of return has two inputs, the cash-flow values and a guess, in
                ' slots 1 and 2.
                Case 7

                    ' The internal rate of return description ends with a run of extra vbNewLine
                    ' pieces. These add trailing blank lines to the text handed to
                    ' GiveDescription.
                    strTempDesc = "This method specifies the internal rate of return for a series of periodic cash flows, such as payments and receipts." & vbNewLine & vbNewLine & _
                                  "Parameters:" & vbNewLine & vbNewLine & _
                                  "Values:" & vbNewLine & _
                                  "Specifies cash flow values. The array must contain at least one negative value (a payment) and one positive value (a receipt)." & vbNewLine & vbNewLine & _
                                  "Guess:" & vbNewLine & _
                                  "Specifies the value you estimate will be returned by IRR. If omitted, guess is 0.1 (10 percent)." & vbNewLine & vbNewLine & _
                                  "Remarks:" & vbNewLine & _
                                  "The internal rate of return is the interest rate received for an investment consisting of payments and receipts that occur at regular intervals." & vbNewLine & _
                                  "The IRR method uses the order of values within the array to interpret the order of payments and receipts. Be sure to enter your payment and receipt values in the correct sequence. The cash flow for each period does not have to be fixed, as it is for an annuity." & vbNewLine & _
                                  "IRR is calculated by iteration. Starting with the value of guess, IRR cycles through the calculation until the result is accurate to within 0.0000001 percent. If IRR cannot find a result after 20 tries, it fails." & vbNewLine & vbNewLine & _
                                  vbNewLine & _
                                  vbNewLine & _
                                  vbNewLine & _
                                  vbNewLine & _
                                  vbNewLine & _
                                  vbNewLine


                    ' The description is handed over before the two-slot caption layout is
                    ' applied.
                    GiveDescription(strTempDesc)

                    ' For this function the cash-flow values take slot 1 and the guess takes slot
                    ' 2. That is the reverse of the net present value layout, where the rate is
                    ' slot 1 and the values are slot 2.
                    strLblVariable1Desc = "Value(s)"
                    ' A guess of 0.1, the default named in the help, is shown as "0.100000".
                    strLblVariable2Desc = "Guess e.g. 0.1"
                    ' Slots 3 to 5 get single-space captions, so only the first two inputs are
                    ' labelled for this function.
                    strLblVariable3Desc = " "
                    strLblVariable4Desc = " "
                    strLblVariable5Desc = " "

                    ' Only slots 1 and 2 are assigned here. Slots 3 to 5 keep the previous
                    ' function's text.
                    strLblVariable1 = FormatNumber(Fn_Variable_Values2(7, 1), 6, TriState.True, TriState.False, TriState.False)
                    ' Slot 2 is read from (7, 2), the guess, while slot 1 from (7, 1) holds the
                    ' single stored cash-flow number.
                    strLblVariable2 = FormatNumber(Fn_Variable_Values2(7, 2), 6, TriState.True, TriState.False, TriState.False)

                    ' The internal rate of return balance is entry 7 of
                    ' Fn_Variable_Values_Balance.
                    strFinCalcBalance = FormatNumber(Fn_Variable_Values_Balance(7), 6, TriState.True, TriState.False, TriState.False)

                    ' As with net present value, the help for the values points to the V+ button,
                    ' while slot 1 here formats one stored number.
                    Variable_Help(1) = "Values: Specifies cash flow values. Must contain at least one negative value (a payment) and one positive value (a receipt). Use the V+ button to add values."
                    ' The 0.1 default for the guess is stated only in the help and description
                    ' text. Slot 2 shows whatever is stored at (7, 2).
                    Variable_Help(2) = "Guess: Specifies the value you estimate will be returned by IRR. If omitted, guess is 0.1 (10 percent). "
                    ' Entries 3 to 5 are emptied, so help left by a previous function with more
                    ' inputs does not remain under the blank slots.
                    Variable_Help(3) = ""
                    Variable_Help(4) = ""
                    Variable_Help(5) = ""

                ' The rate function uses NPer, payment, present value and future value in slots 1
                ' to 4.
                Case 8

                    ' The closing remark about iteration, the 0.0000001 percent accuracy and the
                    ' 20 tries is display text only. Set_Up performs no calculation.
                    strTempDesc = "This method specifies the interest rate per period for an annuity." & vbNewLine & vbNewLine & _
                                  "Parameters:" & vbNewLine & vbNewLine & _
                                  "NPer:" & vbNewLine & _
                                  "Specifies the total number of payment periods in the annuity. For example, if you make monthly payments on a four-year car loan, your loan has a total of 4 X 12 (or 48) payment periods." & vbNewLine & vbNewLine & _
                                  "Pmt:" & vbNewLine & _
                                  "Specifies the payment to be made each period. Payments usually contain principal and interest that do not change over the life of the annuity." & vbNewLine & vbNewLine & _
                                  "PV:" & vbNewLine & _
                                  "Specifies the present value, or value today, of a series of future payments or receipts. For example, when you borrow money to buy a car, the loan amount is the present value to the lender of the monthly car payments you will make." & vbNewLine & vbNewLine & _
                                  "FV:" & vbNewLine & _
                                  "Specifies the future value or cash balance you want after you make the final payment. For example, the future value of a loan is $0 because that is its value after the final payment. However, if you want to save $50,000 over 18 years for a child's education, then $50,000 is the future value. If fv is omitted, 0 is assumed." & vbNewLine & vbNewLine & _
                                  "Guess:" & vbNewLine & _
                                  "Specifies the value you estimate will be returned by the Rate method. If omitted, guess is 0.1 (10 percent)." & vbNewLine & vbNewLine & _
                                  "Remarks:" & vbNewLine & _
                                  "An annuity is a series of fixed cash payments made over a period of time. An annuity can be a loan, such as a home mortgage, or an investment, such as a monthly savings plan." & vbNewLine & _
                                  "For all parameters, cash paid out, such as deposits to savings, is represented by negative numbers; cash received, such as dividend checks, is represented by positive numbers." & vbNewLine & _
                                  "Rate is calculated by iteration. Starting with the value of guess, the Rate method cycles through the calculation until the result is accurate to within 0.0000001 percent. If Rate cannot find a result after 20 tries, it fails. If your guess parameter is 10 percent and Rate fails, try a different value for guess."

                    ' GiveDescription gets the rate description before any caption or value for
                    ' this layout is changed.
                    GiveDescription(strTempDesc)

                    ' The inputs start with NPer because the rate is what this function produces.
                    ' Slots 1 to 4 therefore hold NPer, payment, present value and future value,
                    ' unlike the other annuity layouts where slot 1 is the rate.
                    strLblVariable1Desc = "NPer(No. Periods)"
                    ' The payment moves to slot 2 here, because slot 1 holds NPer rather than the
                    ' rate.
                    strLblVariable2Desc = "Payment each period"
                    strLblVariable3Desc = "Present Value"
                    strLblVariable4Desc = "Future Value"
                    ' Slot 5 gets a blank caption and keeps its previous value text, as in the
                    ' other four-input annuity layouts.
                    strLblVariable5Desc = " "

                    ' Slots 1 to 4 are assigned here. Slot 5 is not written and keeps the previous
                    ' function's text.
                    strLblVariable1 = FormatNumber(Fn_Variable_Values2(8, 1), 6, TriState.True, TriState.False, TriState.False)
                    strLblVariable2 = FormatNumber(Fn_Variable_Values2(8, 2), 6, TriState.True, TriState.False, TriState.False)
                    strLblVariable3 = FormatNumber(Fn_Variable_Values2(8, 3), 6, TriState.True, TriState.False, TriState.False)
                    ' Future value is slot 4, the last value written for this function.
                    strLblVariable4 = FormatNumber(Fn_Variable_Values2(8, 4), 6, TriState.True, TriState.False, TriState.False)

                    ' The rate function's balance is entry 8 of Fn_Variable_Values_Balance.
                    strFinCalcBalance = FormatNumber(Fn_Variable_Values_Balance(8), 6, TriState.True, TriState.False, TriState.False)

                    Variable_Help(1) = "NPer: Specifies the total number of payment periods in the annuity. For example, if you make monthly payments on a four-year car loan, your loan has a total of 4 X 12 (or 48) payment periods."
                    Variable_Help(2) = "PMT: Specifies the payment to be made each period. Payments usually contain principal and interest that do not change over the life of the annuity."
                    Variable_Help(3) = "PV: Specifies the present value, or value today, of a series of future payments or receipts. For example, when you borrow money to buy a car, the loan amount is the present value to the lender of the monthly car payments you will make. "
                    ' This help entry ends with a trailing space, unlike entry 4 of Case 4. Help
                    ' strings are assigned verbatim, so such spacing is shown as written.
                    Variable_Help(4) = "FV: Specifies the future value or cash balance you want after you make the final payment. For example, the future value of a loan is $0 because that is its value after the final payment. However, if you want to save $50,000 over 18 years for a child's education, then $50,000 is the future value. If fv is omitted, 0 is assumed. "
                    Variable_Help(5) = ""

                ' Modified internal rate of return uses three inputs: finance rate, cash-flow
                ' values and reinvest rate, in slots 1 to 3.
                Case 9

                    ' Both rates are decimals, so 12 percent is 0.12, which the slots below show
                    ' as "0.120000".
                    strTempDesc = "This method specifies the modified internal rate of return for a series of periodic cash flows, such as payments and receipts." & vbNewLine & vbNewLine & _
                                  "Parameters:" & vbNewLine & vbNewLine & _
                                  "Values:" & vbNewLine & _
                                  "Specifies cash flow values. The array must contain at least one negative value (a payment) and one positive value (a receipt)." & vbNewLine & vbNewLine & _
                                  "Finance rate:" & vbNewLine & _
                                  "Specifies the interest rate paid as the cost of financing." & vbNewLine & vbNewLine & _
                                  "Re-invest rate:" & vbNewLine & _
                                  "Specifies the interest rate received on gains from cash reinvestment." & vbNewLine & vbNewLine & _
                                  "Remarks:" & vbNewLine & _
                                  "The modified internal rate of return is the internal rate of return when payments and receipts are financed at different rates. The MIRR method takes into account both the cost of the investment (finance_rate) and the interest rate received on reinvestment of cash (reinvest_rate)." & vbNewLine & _
                                  "The finance_rate and reinvest_rate parameters are percentages expressed as decimal values. For example, 12 percent is expressed as 0.12." & vbNewLine & _
                                  "The MIRR method uses the order of values within the array to interpret the order of payments and receipts. Be sure to enter your payment and receipt values in the correct sequence."

                    ' The description is passed on before the three captions are set.
                    GiveDescription(strTempDesc)

                    ' The slot order here is Finance Rate, Values, Reinvest Rate, which differs
                    ' from the parameter order in the description text. The stored values and
                    ' Variable_Help follow the slot order, so the cash-flow values sit at position
                    ' 2 for this function.
                    strLblVariable1Desc = "Finance Rate"
                    strLblVariable2Desc = "Values"
                    ' The reinvest rate is slot 3 and the finance rate slot 1, so each is read
                    ' from its own position in row 9.
                    strLblVariable3Desc = "Reinvest Rate"
                    ' Slots 4 and 5 get single-space captions for this three-input layout.
                    strLblVariable4Desc = " "
                    strLblVariable5Desc = " "

                    ' Only slots 1 to 3 are assigned here. Slots 4 and 5 keep the previous
                    ' function's text.
                    strLblVariable1 = FormatNumber(Fn_Variable_Values2(9, 1), 6, TriState.True, TriState.False, TriState.False)
                    ' Slot 2 holds the stored cash-flow number. A stored initial outlay of -5000
                    ' is shown as "-5000.000000".
                    strLblVariable2 = FormatNumber(Fn_Variable_Values2(9, 2), 6, TriState.True, TriState.False, TriState.False)
                    strLblVariable3 = FormatNumber(Fn_Variable_Values2(9, 3), 6, TriState.True, TriState.False, TriState.False)

                    ' The modified internal rate of return balance is entry 9 of
                    ' Fn_Variable_Values_Balance.
                    strFinCalcBalance = FormatNumber(Fn_Variable_Values_Balance(9), 6, TriState.True, TriState.False, TriState.False)

                    ' The finance-rate help repeats the 12% = 0.12 example so the user enters a
                    ' decimal, not a percentage.
                    Variable_Help(1) = "Finance Rate: specifies the interest rate paid as the cost of financing. Expressed as a decimal e.g. 12% = 0.12."
                    Variable_Help(2) = "Values: Specifies cash flow values. Must contain at least one negative value (a payment) and one positive value (a receipt). Use the V+ button to add values."
                    Variable_Help(3) = "Reinvest Rate: Specifies the interest rate received on gains from cash reinvestment. Expressed as a decimal e.g. 12% = 0.12."
                    ' Entries 4 and 5 are cleared, matching the two blank captions above.
                    Variable_Help(4) = ""
                    Variable_Help(5) = ""

                ' Straight-line depreciation has no period input. Only cost, salvage and life are
                ' shown, in slots 1 to 3.
                Case 10

                    ' The straight-line description lists only cost, salvage and life, matching
                    ' the three slots below.
                    strTempDesc = "This method specifies the straight-line depreciation of an asset for a single period." & vbNewLine & vbNewLine & _
                                  "Parameters:" & vbNewLine & vbNewLine & _
                                  "Cost:" & vbNewLine & _
                                  "Specifies the initial cost of the asset." & vbNewLine & vbNewLine & _
                                  "Salvage:" & vbNewLine & _
                                  "Specifies the value of the asset at the end of its useful life." & vbNewLine & vbNewLine & _
                                  "Life:" & vbNewLine & _
                                  "Specifies the length of the useful life of the asset." & vbNewLine & vbNewLine & _
                                  "Remarks:" & vbNewLine & _
                                  "The depreciation period must be expressed in the same unit as the life parameter. All parameters must be positive numbers."

                    ' GiveDescription is called before the straight-line captions replace the
                    ' previous function's captions.
                    GiveDescription(strTempDesc)

                    ' The straight-line captions carry no "(+ve)" suffix, though the description
                    ' states the same positive-number rule as double-declining balance.
                    strLblVariable1Desc = "Cost"
                    strLblVariable2Desc = "Salvage"
                    ' The life caption has no example hint here, unlike "Life e.g. 60" in the
                    ' double-declining layout.
                    strLblVariable3Desc = "Life"
                    ' Slots 4 and 5 get single-space captions; only three inputs are labelled.
                    strLblVariable4Desc = " "
                    strLblVariable5Desc = " "

                    ' Only slots 1 to 3 are assigned here. Slots 4 and 5 keep the previous
                    ' function's text.
                    strLblVariable1 = FormatNumber(Fn_Variable_Values2(10, 1), 6, TriState.True, TriState.False, TriState.False)
                    strLblVariable2 = FormatNumber(Fn_Variable_Values2(10, 2), 6, TriState.True, TriState.False, TriState.False)
                    ' Slot 3, the life, is the last value written for straight-line depreciation.
                    ' A stored 5 is shown as "5.000000".
                    strLblVariable3 = FormatNumber(Fn_Variable_Values2(10, 3), 6, TriState.True, TriState.False, TriState.False)

                    ' The straight-line balance is entry 10 of Fn_Variable_Values_Balance.
                    strFinCalcBalance = FormatNumber(Fn_Variable_Values_Balance(10), 6, TriState.True, TriState.False, TriState.False)

                    Variable_Help(1) = "Cost: Specifies the initial cost of the asset. "
                    Variable_Help(2) = "Salvage: Specifies the value of the asset at the end of its useful life. "
                    Variable_Help(3) = "Life: Specifies the length of the useful life of the asset. "
                    ' Entries 4 and 5 are cleared so that period or factor help from a
                    ' depreciation layout shown earlier does not stay visible.
                    Variable_Help(4) = ""
                    Variable_Help(5) = ""

                ' Number of periods uses rate, payment, present value and future value in slots 1
                ' to 4. NPer is the result, so it has no slot here.
                Case 11

                    ' The number-of-periods description lists Rate, PMT, PV and FV in the same
                    ' order as slots 1 to 4.
                    strTempDesc = "This method specifies the number of periods for an annuity based on periodic fixed payments and a fixed interest rate." & vbNewLine & vbNewLine & _
                                  "Parameters:" & vbNewLine & vbNewLine & _
                                  "Rate:" & vbNewLine & _
                                  "Specifies the interest rate per period. For example, if you obtain a car loan at an annual percentage rate (APR) of 10 percent and make monthly payments, the rate per period is 0.1/12, or 0.0083." & vbNewLine & vbNewLine & _
                                  "PMT:" & vbNewLine & _
                                  "Specifies the payment to make each period. Payments usually contain principal and interest that do not change over the life of the annuity." & vbNewLine & vbNewLine & _
                                  "PV:" & vbNewLine & _
                                  "Specifies the present value, or value today, of a series of future payments or receipts. For example, when you borrow money to buy a car, the loan amount is the present value to the lender of the monthly car payments you will make." & vbNewLine & vbNewLine & _
                                  "FV:" & vbNewLine & _
                                  "Specifies the future value or cash balance you want after you have made the final payment. For example, the future value of a loan is $0 because that is its value after the final payment. However, if you want to save $50,000 over 18 years for your child's education, then $50,000 is the future value. If fv is omitted, 0 is assumed." & vbNewLine & vbNewLine & _
                                  "Remarks:" & vbNewLine & _
                                  "An annuity is a series of fixed cash payments made over a period of time. An annuity can be a loan, such as a home mortgage, or an investment, such as a monthly savings plan." & vbNewLine & _
                                  "For all parameters, cash paid out, such as deposits to savings, is represented by negative numbers; cash received, such as dividend checks, is represented by positive numbers."

                    ' GiveDescription receives this text before the captions and values for number
                    ' of periods are changed.
                    GiveDescription(strTempDesc)

                    strLblVariable1Desc = "Rate eg 0.1(10%)"
                    ' The payment is slot 2 here, as in the rate layout's order after its first
                    ' slot.
                    strLblVariable2Desc = "Payment each period"
                    strLblVariable3Desc = "Present Value"
                    strLblVariable4Desc = "Future Value"
                    ' Slot 5 gets a blank caption, and its value text stays as the previous
                    ' function left it.
                    strLblVariable5Desc = " "

                    ' Slots 1 to 4 are assigned here. Slot 5 is not written and keeps the previous
                    ' function's text.
                    strLblVariable1 = FormatNumber(Fn_Variable_Values2(11, 1), 6, TriState.True, TriState.False, TriState.False)
                    strLblVariable2 = FormatNumber(Fn_Variable_Values2(11, 2), 6, TriState.True, TriState.False, TriState.False)
                    strLblVariable3 = FormatNumber(Fn_Variable_Values2(11, 3), 6, TriState.True, TriState.False, TriState.False)
                    ' Future value is slot 4 and the last value written for this function.
                    strLblVariable4 = FormatNumber(Fn_Variable_Values2(11, 4), 6, TriState.True, TriState.False, TriState.False)

                    ' The number-of-periods balance is entry 11 of Fn_Variable_Values_Balance.
                    strFinCalcBalance = FormatNumber(Fn_Variable_Values_Balance(11), 6, TriState.True, TriState.False, TriState.False)

                    Variable_Help(1) = "Rate: Specifies the interest rate per period. For example, if you obtain a car loan at an annual percentage rate (APR) of 10 percent and make monthly payments, the rate per period is 0.1/12, or 0.0083. "
                    Variable_Help(2) = "PMT: Specifies the payment to make each period. Payments usually contain principal and interest that do not change over the life of the annuity. "
                    Variable_Help(3) = "PV: Specifies the present value, or value today, of a series of future payments or receipts. For example, when you borrow money to buy a car, the loan amount is the present value to the lender of the monthly car payments you will make."
                    ' Only the help marks future value as optional. Slot 4 still shows the stored
                    ' number, e.g. "0.000000" for a loan paid off to zero.
                    Variable_Help(4) = "FV: Optional. Specifies the future value or cash balance you want after you have made the final payment. For example, the future value of a loan is $0 because that is its value after the final payment. However, if you want to save $50,000 over 18 years for your child's education, then $50,000 is the future value. If fv is omitted, 0 is assumed."
                    Variable_Help(5) = ""

                ' Sum-of-years digits depreciation uses cost, salvage, life and period in slots 1
                ' to 4, the same first four slots as double-declining balance but without a
                ' factor.
                Case 12

                    ' The sum-of-years digits description includes runs of three and four
                    ' vbNewLine pieces. These leave extra blank lines before the remarks and at
                    ' the end of the displayed text.
                    strTempDesc = "This method specifies the sum-of-years digits depreciation of an asset for a specified period." & vbNewLine & vbNewLine & _
                                  "Parameters:" & vbNewLine & vbNewLine & _
                                  "Cost:" & vbNewLine & _
                                  "Specifies the initial cost of the asset." & vbNewLine & vbNewLine & _
                                  "Salvage:" & vbNewLine & _
                                  "Specifies the value of the asset at the end of its useful life." & vbNewLine & vbNewLine & _
                                  "Life:" & vbNewLine & _
                                  "Specifies the length of the useful life of the asset." & vbNewLine & vbNewLine & _
                                  "Period:" & vbNewLine & _
                                  "Specifies the period for which asset depreciation is calculated." & vbNewLine & vbNewLine & vbNewLine & _
                                  "Remarks:" & vbNewLine & _
                                  "The life and period parameters must be expressed in the same units. For example, if life is given in months, period must also be given in months. All parameters must be positive numbers." & vbNewLine & vbNewLine & vbNewLine & vbNewLine

                    ' The description is handed over before the four captions for this layout are
                    ' set.
                    GiveDescription(strTempDesc)

                    ' These captions are plain names without the example hints of the
                    ' double-declining layout. A life of 60 and a period of 12 would still show as
                    ' "60.000000" and "12.000000".
                    strLblVariable1Desc = "Cost"
                    strLblVariable2Desc = "Salvage"
                    strLblVariable3Desc = "Life"
                    strLblVariable4Desc = "Period"
                    ' Slot 5 gets a blank caption because this layout has no factor. Its value
                    ' text is not written in this Case.
                    strLblVariable5Desc = " "

                    ' Slots 1 to 4 are assigned here. Slot 5 is not written and keeps the previous
                    ' function's text.
                    strLblVariable1 = FormatNumber(Fn_Variable_Values2(12, 1), 6, TriState.True, TriState.False, TriState.False)
                    strLblVariable2 = FormatNumber(Fn_Variable_Values2(12, 2), 6, TriState.True, TriState.False, TriState.False)
                    strLblVariable3 = FormatNumber(Fn_Variable_Values2(12, 3), 6, TriState.True, TriState.False, TriState.False)
                    ' Slot 4, the period, is the last value written for sum-of-years digits.
                    strLblVariable4 = FormatNumber(Fn_Variable_Values2(12, 4), 6, TriState.True, TriState.False, TriState.False)

                    ' The sum-of-years digits balance is entry 12 of Fn_Variable_Values_Balance.
                    strFinCalcBalance = FormatNumber(Fn_Variable_Values_Balance(12), 6, TriState.True, TriState.False, TriState.False)

                    Variable_Help(1) = "Cost: Specifies the initial cost of the asset. "
                    Variable_Help(2) = "Salvage: Specifies the value of the asset at the end of its useful life. "
                    Variable_Help(3) = "Life: Specifies the length of the useful life of the asset. "
                    Variable_Help(4) = "Period: Specifies the period for which asset depreciation is calculated. "
                    ' Entry 5 is emptied, so the factor help set by the double-declining layout
                    ' does not remain after switching here.
                    Variable_Help(5) = ""

                ' Principal payment uses the same five-slot layout as interest payment: rate,
                ' period, NPer, present value and future value.
                Case 13

                    ' This description is the interest payment text extended with the car-loan and
                    ' savings examples. Help entries 1, 3, 4 and 5 below repeat those examples.
                    strTempDesc = "This method specifies the principal payment for a given period of an annuity based on periodic fixed payments and a fixed interest rate." & vbNewLine & vbNewLine & _
                                  "Parameters:" & vbNewLine & vbNewLine & _
                                  "Rate:" & vbNewLine & _
                                  "Specifies the interest rate per period. For example, if you obtain a car loan at an annual percentage rate (APR) of 10 percent and make monthly payments, the rate per period is 0.1/12, or 0.0083." & vbNewLine & vbNewLine & _
                                  "Per:" & vbNewLine & _
                                  "Specifies the payment period in the range from 1 through nper." & vbNewLine & vbNewLine & _
                                  "NPer:" & vbNewLine & _
                                  "Specifies the total number of payment periods in the annuity. For example, if you make monthly payments on a four-year car loan, your loan has a total of 4 X 12 (or 48) payment periods." & vbNewLine & vbNewLine & _
                                  "PV:" & vbNewLine & _
                                  "Specifies the present value, or value today, of a series of future payments or receipts. For example, when you borrow money to buy a car, the loan amount is the present value to the lender of the monthly car payments you will make." & vbNewLine & vbNewLine & _
                                  "FV:" & vbNewLine & _
                                  "Specifies the future value or cash balance you want after you have made the final payment. For example, the future value of a loan is $0 because that is its value after the final payment. However, if you want to save $50,000 over 18 years for a child's education, then $50,000 is the future value. If fv is omitted, 0 is assumed." & vbNewLine & vbNewLine & _
                                  "Remarks:" & vbNewLine & _
                                  "An annuity is a series of fixed cash payments made over a period of time. An annuity can be a loan, such as a home mortgage, or an investment, such as a monthly savings plan." & vbNewLine & _
                                  "The rate and nper parameters must be calculated using payment periods expressed in the same units. For example, if rate is calculated using months, nper also must be calculated using months." & vbNewLine & _
                                  "For all parameters, cash paid out, such as deposits to savings, is represented by negative numbers; cash received, such as dividend checks, is represented by positive numbers."

                    ' GiveDescription is called before the principal payment captions are set.
                    GiveDescription(strTempDesc)

                    strLblVariable1Desc = "Rate eg 0.1(10%)"
                    ' Same layout as the interest-payment function: slot 2 is the period number
                    ' within 1 to NPer and slot 3 the total count. All five slots are used.
                    strLblVariable2Desc = "Period 1 to NPer"
                    ' NPer is slot 3 because slot 2 holds the period, as in Case 5.
                    strLblVariable3Desc = "NPer(No. Periods)"
                    strLblVariable4Desc = "Present Value"
                    ' Future value sits in slot 5, so this layout needs a value in row 13 column 5
                    ' as well.
                    strLblVariable5Desc = "Future Value"

                    strLblVariable1 = FormatNumber(Fn_Variable_Values2(13, 1), 6, TriState.True, TriState.False, TriState.False)
                    strLblVariable2 = FormatNumber(Fn_Variable_Values2(13, 2), 6, TriState.True, TriState.False, TriState.False)
                    ' In the car-loan example, a period of 12 and an NPer of 48 appear in slots 2
                    ' and 3 as "12.000000" and "48.000000".
                    strLblVariable3 = FormatNumber(Fn_Variable_Values2(13, 3), 6, TriState.True, TriState.False, TriState.False)
                    strLblVariable4 = FormatNumber(Fn_Variable_Values2(13, 4), 6, TriState.True, TriState.False, TriState.False)
                    ' strLblVariable5 is written from (13, 5), which replaces any value text
                    ' another function left in slot 5.
                    strLblVariable5 = FormatNumber(Fn_Variable_Values2(13, 5), 6, TriState.True, TriState.False, TriState.False)

                    ' The principal payment balance is entry 13 of Fn_Variable_Values_Balance, the
                    ' highest entry this routine reads.
                    strFinCalcBalance = FormatNumber(Fn_Variable_Values_Balance(13), 6, TriState.True, TriState.False, TriState.False)

                    Variable_Help(1) = "Rate: Specifies the interest rate per period. For example, if you obtain a car loan at an annual percentage rate (APR) of 10 percent and make monthly payments, the rate per period is 0.1/12, or 0.0083. "
                    ' As in Case 5, the 1 to NPer range for the period is stated only in help and
                    ' caption text.
                    Variable_Help(2) = "Per: Specifies the payment period in the range from 1 through nper. "
                    Variable_Help(3) = "NPer: Specifies the total number of payment periods in the annuity. For example, if you make monthly payments on a four-year car loan, your loan has a total of 4 X 12 (or 48) payment periods. "
                    Variable_Help(4) = "PV: Specifies the present value, or value today, of a series of future payments or receipts. For example, when you borrow money to buy a car, the loan amount is the present value to the lender of the monthly car payments you will make. "
                    ' The help marks future value as optional with 0 assumed. Slot 5 shows the
                    ' number stored at (13, 5).
                    Variable_Help(5) = "FV: Optional. Specifies the future value or cash balance you want after you have made the final payment. For example, the future value of a loan is $0 because that is its value after the final payment. However, if you want to save $50,000 over 18 years for a child's education, then $50,000 is the future value. If fv is omitted, 0 is assumed."

            End Select

            ' This runs only after the Select has assigned every caption, value, balance and help
            ' string, so it sees the complete set for the chosen function. If any step above
            ' throws, control jumps to the Catch and this call is skipped. The shared fields are
            ' then left partly set for the new function and partly holding the previous one's
            ' values.
            UpdateFinParams()

        Catch ex As Exception

            ' The exception is shown and then swallowed, so Set_Up always returns normally. A
            ' caller cannot tell from the return that the screen was only partly set up. The
            ' "Set_Up:" prefix marks which routine raised the message.
            MsgBox("Set_Up:The following Error occured: " & ex.Message & ".")

        End Try

    End Sub


End Class
