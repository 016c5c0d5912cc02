/*
 * Tests BaseForm through SampleForm. Validate runs the attribute checks on properties first and
 * then the form's own ValidateConditional. FieldValueList turns plain properties into trimmed
 * name-value pairs, and FormHelper.ConvertXMLToObject returns an empty form when the XML can't be
 * read.
 */
using System.Collections.Generic;
using TALBERO.DataVault.Form;
using Xunit;

public class SampleForm : BaseForm
{
    [NumericSetting("Zip", 5, FieldRequired.Yes)]
    public string Zip { get; set; }

    [ObjectSetting("Items", FieldRequired.No)]
    public List<string> Items { get; set; }

    public string Note { get; set; }

    public override void ValidateConditional(List<string> errors)
    {
        if (Note == "bad") errors.Add("Note is bad.");
    }
}

public class FormTests
{
    [Theory]
    [InlineData(" 33000 ", null, new string[0])]
    [InlineData("", null, new[] { "Zip is a required." })]
    [InlineData("123456", "bad", new[] { "Zip cannot exceed 5 characters.", "Note is bad." })]
    public void Validate_applies_attributes_then_the_form_rules(string zip, string note, string[] errors)
    {
        Assert.Equal(errors, new SampleForm { Zip = zip, Note = note }.Validate().Errors);
    }

    [Fact]
    public void Field_values_leave_out_objects_and_name_plain_properties()
    {
        // Items is an ObjectSetting and is left out. Zip is keyed by its attribute name and
        // trimmed, while Note, which has no attribute, is keyed by its property name.
        var values = new SampleForm { Zip = " 1 ", Items = new List<string> { "a" }, Note = "n" }.FieldValueList();

        Assert.Equal(new Dictionary<string, string> { { "Zip", "1" }, { "Note", "n" } }, values);
    }

    [Fact]
    public void Unreadable_xml_gives_an_empty_form()
    {
        // Unparseable XML yields a form object rather than null, with its properties left unset.
        Assert.Null(FormHelper.ConvertXMLToObject<SampleForm>("<nope").Zip);
    }
}
