/*
 * Marks properties with an attribute, and writes every marked public property of an object as a
 * JavaScript object literal, recursing through nested client objects, attribute collections and
 * other enumerables.
 */
using System;
using System.Collections;
using System.Reflection;
using System.Text;
using System.Web;
using System.Web.UI;

namespace Telerik.WebControls.Serialization.Menu
{
	/// <summary>
	/// Marks a property that is sent to the client script.
	/// </summary>
	[AttributeUsage(AttributeTargets.Property)]
	public class ClientSerializableAttribute : Attribute
	{
	}

	/// <summary>
	/// Writes the [ClientSerializable] properties of an object as a JavaScript object literal.
	/// </summary>
	internal class ClientSerializer
	{
		public static string Serialize(object obj)
		{
			StringBuilder json = new StringBuilder("{");
			foreach (PropertyInfo property in obj.GetType().GetProperties())
			{
				// The true argument also finds the attribute on overridden properties.
				if (!property.IsDefined(typeof(ClientSerializableAttribute), true))
					continue;
				// A comma goes before every property except the first.
				if (json.Length > 1)
					json.Append(',');
				json.Append(HttpUtility.JavaScriptStringEncode(property.Name, true));
				json.Append(':');
				json.Append(SerializeValue(property.GetValue(obj, null)));
			}
			return json.Append('}').ToString();
		}

		private static string SerializeValue(object value)
		{
			if (value == null)
				return "null";
			if (value is IClientObject)
				return ((IClientObject)value).Serialize();
			if (value is bool)
				return (bool)value ? "true" : "false";
			// Integers are written unquoted: 300 stays 300.
			if (value is int)
				return value.ToString();
			if (value is AttributeCollection)
			{
				AttributeCollection attributes = (AttributeCollection)value;
				StringBuilder json = new StringBuilder("{");
				foreach (string key in attributes.Keys)
				{
					if (json.Length > 1)
						json.Append(',');
					json.Append(HttpUtility.JavaScriptStringEncode(key, true)).Append(':');
					json.Append(HttpUtility.JavaScriptStringEncode(attributes[key], true));
				}
				return json.Append('}').ToString();
			}
			// Strings are excluded because they are enumerable character by character.
			if (value is IEnumerable && !(value is string))
			{
				StringBuilder json = new StringBuilder("[");
				foreach (object item in (IEnumerable)value)
				{
					if (json.Length > 1)
						json.Append(',');
					json.Append(SerializeValue(item));
				}
				return json.Append(']').ToString();
			}
			// Any other value, including an enum, becomes a quoted string of its ToString(), e.g.
			// "Horizontal".
			return HttpUtility.JavaScriptStringEncode(value.ToString(), true);
		}
	}
}
