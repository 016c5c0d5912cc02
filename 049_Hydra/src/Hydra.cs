namespace Hydra
{
	using System = global::System;

	[System.CodeDom.Compiler.GeneratedCode("NJsonSchema", "13.18.2.0 (NJsonSchema v10.8.0.0 (Newtonsoft.Json v11.0.0.0))")]
	public enum SmsSettingsSystemOrigin
	{
		[System.Runtime.Serialization.EnumMember(Value = @"SuiteManager")]
		SuiteManager = 0,

		[System.Runtime.Serialization.EnumMember(Value = @"Dwelling")]
		Dwelling = 1,

		[System.Runtime.Serialization.EnumMember(Value = @"SupportAiBot")]
		SupportAiBot = 2,

		[System.Runtime.Serialization.EnumMember(Value = @"Caliber")]
		Caliber = 3,

		[System.Runtime.Serialization.EnumMember(Value = @"Community")]
		Community = 4,

		[System.Runtime.Serialization.EnumMember(Value = @"Alli")]
		Alli = 5,

	}

	[System.CodeDom.Compiler.GeneratedCode("NJsonSchema", "13.18.2.0 (NJsonSchema v10.8.0.0 (Newtonsoft.Json v11.0.0.0))")]
	public enum TeamsSettingsSystemOrigin
	{
		[System.Runtime.Serialization.EnumMember(Value = @"SuiteManager")]
		SuiteManager = 0,

		[System.Runtime.Serialization.EnumMember(Value = @"Dwelling")]
		Dwelling = 1,

		[System.Runtime.Serialization.EnumMember(Value = @"SupportAiBot")]
		SupportAiBot = 2,

		[System.Runtime.Serialization.EnumMember(Value = @"Caliber")]
		Caliber = 3,

		[System.Runtime.Serialization.EnumMember(Value = @"Community")]
		Community = 4,

		[System.Runtime.Serialization.EnumMember(Value = @"Alli")]
		Alli = 5,

	}

}
