/*
 * Supports XML value and attribute access on element sequences, and the handling of
 * namespace-declaration attributes. The sequence getters and setters act only on the first
 * element, and the getters return null for an empty sequence. CreateNamespaceAttribute tags each
 * declaration with its XNamespace as an annotation. RemoveNamespaceAttributes later strips only
 * declarations whose annotation matches one of the given namespaces. The nested closure class
 * holds a namespace array so that this removal can be applied item by item.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Xml.Linq;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
namespace Helyjegy.My;

[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
[global::System.Diagnostics.DebuggerNonUserCodeAttribute]
internal sealed partial class InternalXmlHelper
{
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
    private InternalXmlHelper()
    {
    }

    /// <summary>
    /// Returns the first element's Value, or null when the sequence is empty. Later elements are
    /// ignored.
    /// </summary>
    public static string get_Value(IEnumerable<XElement> source)
    {
        foreach (XElement item in source)
            return item.Value;

        return null;
    }

    /// <summary>
    /// The break limits the change to the first element. An empty sequence changes nothing.
    /// </summary>
    public static void set_Value(IEnumerable<XElement> source, string value)
    {
        foreach (XElement item in source)
        {
            item.Value = value;
            break;
        }
    }

    /// <summary>
    /// The explicit string conversion yields null when the first element lacks the attribute.
    /// </summary>
    public static string get_AttributeValue(IEnumerable<XElement> source, XName name)
    {
        foreach (XElement item in source)
            return (string)item.Attribute(name);

        return null;
    }

    /// <summary>
    /// SetAttributeValue with a null value removes the attribute instead of setting it.
    /// </summary>
    public static void set_AttributeValue(IEnumerable<XElement> source, XName name, string value)
    {
        foreach (XElement item in source)
        {
            item.SetAttributeValue(name, value);
            break;
        }
    }


    public static string get_AttributeValue(XElement source, XName name) => (string)source.Attribute(name);

    public static void set_AttributeValue(XElement source, XName name, string value) => source.SetAttributeValue(name, value);

    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
    public static XAttribute CreateAttribute(XName name, object value)
    {
        // A null value produces no attribute, so callers get null rather than an attribute holding
        // nothing.
        if (value == null)
            return null;

        return new XAttribute(name, RuntimeHelpers.GetObjectValue(value));
    }

    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
    public static XAttribute CreateNamespaceAttribute(XName name, XNamespace ns)
    {
        XAttribute xattribute = new XAttribute(name, ns.NamespaceName);
        // RemoveNamespaceAttributes looks for this annotation. A declaration built any other way
        // carries none and is never removed there.
        xattribute.AddAnnotation(ns);
        return xattribute;
    }

    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
    public static object RemoveNamespaceAttributes(XNamespace[] ns, object obj)
    {
        if (ns != null && obj != null)
        {
            if (obj is XElement xelement)
                return InternalXmlHelper.RemoveNamespaceAttributes(ns, xelement);
            if (obj is IEnumerable enumerable)
                return InternalXmlHelper.RemoveNamespaceAttributes(ns, enumerable);
        }

        return obj;
    }

    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
    public static XElement RemoveNamespaceAttributes(XNamespace[] ns, XElement e)
    {
        if (ns != null && e != null)
        {
            XAttribute nextAttribute;
            // The next attribute is read before a possible Remove, because a removed attribute has
            // no parent and its NextAttribute would return null, cutting the walk short.
            for (XAttribute xattribute = e.FirstAttribute; xattribute != null; xattribute = nextAttribute)
            {
                nextAttribute = xattribute.NextAttribute;
                if (xattribute.IsNamespaceDeclaration)
                {
                    XNamespace xnamespace = xattribute.Annotation<XNamespace>();
                    if (xnamespace != null)
                    {
                        // An empty ns array makes the inner loop not run, so nothing is removed.
                        for (int index = 0; index < ns.Length; ++index)
                        {
                            // XNamespace instances are atomized, so this reference comparison
                            // matches namespaces that have the same name.
                            if (xnamespace == ns[index])
                            {
                                xattribute.Remove();
                                break;
                            }
                        }
                    }
                }
            }
        }

        return e;
    }

    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
    public static XNamespace GetNamespace(ref XNamespace xns, string ns)
    {

        // The namespace is resolved once into the caller's field. Later calls return that cached
        // value and ignore ns, even when it differs.
        if (xns == null)
            xns = XNamespace.Get(ns);
        return xns;
    }

    [global::System.Diagnostics.DebuggerNonUserCodeAttribute]
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
    private sealed class RemoveNamespaceAttributesClosure
    {
        /// <summary>
        /// Holds the namespaces for per-item removal through ProcessXElement or ProcessObject.
        /// </summary>
        private readonly XNamespace[] m_ns;

        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        internal RemoveNamespaceAttributesClosure(XNamespace[] ns)
        {
            m_ns = ns;
        }

        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        internal XElement ProcessXElement(XElement elem)
        {
            return InternalXmlHelper.RemoveNamespaceAttributes(m_ns, elem);
        }

        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        internal object ProcessObject(object obj)
        {
            if (obj is XElement xelement)
                return InternalXmlHelper.RemoveNamespaceAttributes(m_ns, xelement);

            // Items that are not elements pass through unchanged.
            return obj;
        }
    }
}
