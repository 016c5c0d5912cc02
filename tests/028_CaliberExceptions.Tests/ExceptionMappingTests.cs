/*
 * Checks the validation error codes and the exceptions built from them. It covers copies returned
 * by name and the override rule. It also covers how messages are composed from codes, error lists,
 * severities and a GL transaction. Two minimal subclasses let GLException describe a transaction
 * with one record.
 */
using System;
using Abstracts.GL;
using Caliber.Exceptions;
using Xunit;

namespace Caliber.Exceptions.Tests
{
    public class ExceptionMappingTests
    {
        [Fact]
        public void CodeNameGivesAnIndependentCopyOfThatCode()
        {
            // GetCode returns a copy that equals the static code, yet changing its Message or
            // PreventOverride leaves PAY113 as it was; an unknown name throws a plain Exception.
            var c = ValidationErrorCode.GetCode("PAY113");
            Assert.True(c.Equals(ValidationErrorCode.PAY113));
            Assert.False(c.Equals(ValidationErrorCode.PAY114));
            c.Message = "changed";
            c.PreventOverride = false;
            Assert.Equal("Posting period is closed.", ValidationErrorCode.PAY113.Message);
            Assert.False(ValidationErrorCode.PAY113.AllowOverride());
            Assert.True(c.AllowOverride());
            Assert.Throws<Exception>(() => ValidationErrorCode.GetCode("PAY998"));
        }

        [Theory]
        [InlineData("PAY110", true)]  // lists override roles
        [InlineData("PAY104", false)] // lists none
        public void OnlyCodesWithRolesCanBeOverridden(string code, bool allowed)
        {
            var c = ValidationErrorCode.GetCode(code);
            // PreventOverride is cleared first, so the result depends only on whether the code
            // lists override roles.
            c.PreventOverride = false;
            Assert.Equal(allowed, c.AllowOverride());
        }

        [Fact]
        public void PaymentValidationMessageListsEachCode()
        {
            // Each code adds a newline, its name, a colon and its message, so the text starts with
            // a newline; with no codes a fixed default message is used.
            Assert.Equal("\nPAY104: Payment amount exceeds remaining balance.\nPAY999: Unspecified validation error.",
                new PaymentValidationException(ValidationErrorCode.PAY104, ValidationErrorCode.PAY999).Message);
            Assert.Equal("Payment is not valid.", new PaymentValidationException().Message);
        }

        [Theory]
        [InlineData(new string[0], "Payment is not valid.")]
        [InlineData(new[] { "No bank." }, "No bank.")]
        [InlineData(new[] { "a", "b", "c" }, "3 errors invalidated the payment.")]
        public void InvalidPaymentMessageDependsOnErrorCount(string[] errors, string message)
        {
            // With zero errors the default text is used, a single error becomes the message
            // itself, and more than one gives a count; the list is kept as passed.
            var e = new InvalidPaymentException(errors);
            Assert.Equal(message, e.Message);
            Assert.Equal(errors, e.ValidationErrors);
        }

        [Theory]
        [InlineData(ValidationErrorSeverity.Critical, false, "m")]
        [InlineData(ValidationErrorSeverity.Warning, true, "m (Overridable)")]
        [InlineData(ValidationErrorSeverity.Info, true, "m (Overridable)")]
        public void OnlyCriticalErrorsBlock(ValidationErrorSeverity severity, bool overridable, string text)
        {
            // Only Critical disallows override, and overridable errors append (Overridable) to
            // their text.
            var e = new ValidationError("m", severity);
            Assert.Equal(overridable, e.AllowOverride());
            Assert.Equal(text, e.ToString());
        }

        /// <summary>
        /// Minimal concrete types over the GL bases, so a transaction and a record can be created
        /// for GLException.
        /// </summary>
        class Line : GLRecordABS { public override object Clone() => MemberwiseClone(); }
        class Tran : GLTransactionABS { public override object Clone() => MemberwiseClone(); }

        [Fact]
        public void GLExceptionDescribesEachLine()
        {
            var t = new Tran { TCID = 77, GLRecords = new System.Collections.Generic.List<GLRecordABS> { new Line { ClientID = 12, Amount = 5m, Debit = true } } };
            var e = new GLException(t);
            Assert.Same(t, e.Transaction);
            Assert.StartsWith("Invalid GL Transaction\nTCID: 77\nSource: ", e.Message);
            // The record has no account, so the message shows the null-account text, and the
            // decimal 5m prints as 5.
            Assert.Contains("\nDebit: True\nClientID: 12\nAmount: 5\nAccountID: Account is null", e.Message);
        }
    }
}
