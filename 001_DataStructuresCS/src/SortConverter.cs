/*
 * Lets an enum be shown and entered as the text of each member's Description attribute. ConvertTo
 * looks up the field named by the value and returns its description, and ConvertFrom scans the
 * public static fields for an exact, case-sensitive match. In every other case both fall back to
 * EnumConverter, which works on member names.
 */
using System;
using System.ComponentModel;
using System.Globalization;
using System.Reflection;

namespace DataStructuresCS
{
	/// <summary>
	/// Converts an enum value to and from the text of its Description attribute.
	/// </summary>
	public class SortConverter : EnumConverter
	{
		public SortConverter(Type type) : base(type)
		{
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value != null)
			{
				// Enum.GetName gives null for a value that no member has, and GetField of an empty
				// name gives null, so such values go to the base converter.
				FieldInfo field = EnumType.GetField(Enum.GetName(EnumType, value) ?? string.Empty);
				var description = field == null ? null : (DescriptionAttribute)Attribute.GetCustomAttribute(field, typeof(DescriptionAttribute));
				if (description != null)
					return description.Description;
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			var text = value as string;
			if (text != null)
				foreach (FieldInfo field in EnumType.GetFields(BindingFlags.Public | BindingFlags.Static))
				{
					var description = (DescriptionAttribute)Attribute.GetCustomAttribute(field, typeof(DescriptionAttribute));
					if (description != null && description.Description == text)
						return field.GetValue(null);
				}
			return base.ConvertFrom(context, culture, value);
		}
	}
}
