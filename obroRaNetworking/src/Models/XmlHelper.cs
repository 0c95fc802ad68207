/*
 * Maps members marked with XmlAttr to XML attributes by reflection. GetAttributes builds, once per
 * runtime type, a list describing each public or non-public instance member carrying the marker,
 * and keeps it in a static cache shared by all calls. ReadAttributes parses each attribute's text,
 * or the declared default, into its member. WriteAttributes writes each member back, skipping
 * values equal to the default. CopyAttributes copies the marked members between two objects of the
 * same type.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using System.Reflection;

namespace obroRa.Networking.Models
{
    /// <summary>
    /// Marks a field or property for XmlHelper. DefaultValue is read when the attribute is absent,
    /// and a value whose text equals it is not written. The parameterless form uses an empty
    /// default, so an absent attribute leaves the member unchanged.
    /// </summary>
    internal class XmlAttrAttribute : Attribute
    {
        public readonly string DefaultValue;
        public XmlAttrAttribute(string defaultValue) { DefaultValue = defaultValue; }
        public XmlAttrAttribute() { DefaultValue = string.Empty; }
    }
    internal static class XmlHelper
    {
        static Dictionary<Type, List<AttributeInfo>> _attributeLookup 
            = new Dictionary<Type, List<AttributeInfo>>();
        class AttributeInfo
        {
            readonly MemberInfo _mi;
            readonly string _default;
            readonly Type _type;

            public AttributeInfo(MemberInfo mi)
            {
                _mi = mi;
                _default = _mi.GetCustomAttribute<XmlAttrAttribute>().DefaultValue;
                // The member is assumed to be a field or a property; anything else fails this
                // cast.
                _type = _mi.MemberType == MemberTypes.Field
                      ? ((FieldInfo)_mi).FieldType
                      : ((PropertyInfo)_mi).PropertyType;
            }
            public void ReadAttribute(object o, XmlElement elem)
            {
                // An absent attribute falls back to the default, and empty text leaves the member
                // as it is.
                string value = elem.HasAttribute(_mi.Name) ? elem.GetAttribute(_mi.Name) : _default;
                if (string.IsNullOrEmpty(value)) return;
                object ov;
                // Enums, double and uint are parsed by type; any other member type is parsed as
                // int. Enum names must match case exactly. E.g. Speed="2.5" on a double member
                // gives 2.5 via GpAscii.English.
                if (_type.IsEnum)
                {
                    ov = Enum.Parse(_type, value);
                }
                else if (_type == typeof(double))
                {
                    ov = double.Parse(value, GpAscii.English);
                }
                else if (_type == typeof(uint))
                {
                    ov = uint.Parse(value);
                }
                else
                {
                    ov = int.Parse(value);
                }
                if (_mi.MemberType == MemberTypes.Field)
                {
                    ((FieldInfo)_mi).SetValue(o, ov);
                }
                else
                {
                    ((PropertyInfo)_mi).SetValue(o, ov);
                }
            }
            /// <summary>
            /// Value-type members are copied, while reference-typed members end up pointing at the
            /// same object.
            /// </summary>
            public void Copy(object dest, object src)
            {
                if (_mi.MemberType == MemberTypes.Field)
                {
                    FieldInfo fi = (FieldInfo)_mi;
                    fi.SetValue(dest, fi.GetValue(src));
                }
                else
                {
                    PropertyInfo pi = (PropertyInfo)_mi;
                    pi.SetValue(dest, pi.GetValue(src));
                }
            }
            public void WriteAttribute(object o, XmlElement elem)
            {
                object ov = (_mi.MemberType == MemberTypes.Field)
                          ? ((FieldInfo)_mi).GetValue(o)
                          : ((PropertyInfo)_mi).GetValue(o);
                // Doubles use the same provider as ReadAttribute, so the text reads back. E.g.
                // with default '0', a value of 0 writes no attribute.
                string value = (_type == typeof(double))
                             ? ((double)ov).ToString(GpAscii.English)
                             : ov.ToString();
                if (value != _default)
                {
                    XmlAttribute a = elem.OwnerDocument.CreateAttribute(_mi.Name);
                    a.Value = value;
                    elem.Attributes.Append(a);
                }
            }
            public override string ToString() { return this._mi.Name; }
        }
        static IEnumerable<AttributeInfo> GetAttributes(object o)
        {
            Type t = o.GetType();
            // Entries are added on first use of each type and never removed.
            if (_attributeLookup.ContainsKey(t))
            {
                return _attributeLookup[t];
            }
            List<AttributeInfo> list = new List<AttributeInfo>();
            foreach (MemberInfo mi in t.GetMembers(  BindingFlags.Public 
                                                   | BindingFlags.NonPublic
                                                   | BindingFlags.Instance))
            {
                Attribute attr = mi.GetCustomAttribute(typeof(XmlAttrAttribute));
                if (attr != null) list.Add(new AttributeInfo(mi));
            }
            _attributeLookup.Add(t, list);
            return list;
        }
        internal static void ReadAttributes(object o, XmlElement elem)
        {
            foreach (AttributeInfo attributeInfo in GetAttributes(o))
            {
                attributeInfo.ReadAttribute(o, elem);
            }
        }
        internal static void CopyAttributes(object dest, object src)
        {
            // Types must match exactly, so a derived instance is rejected.
            if (dest.GetType() != src.GetType()) throw new ArgumentException("src and dest must be the same type");
            foreach (AttributeInfo attributeInfo in GetAttributes(src))
            {
                attributeInfo.Copy(dest, src);
            }
        }
        internal static void WriteAttributes(object o, XmlElement elem)
        {
            foreach (AttributeInfo attributeInfo in GetAttributes(o))
            {
                attributeInfo.WriteAttribute(o, elem);
            }
        }
    }
}
