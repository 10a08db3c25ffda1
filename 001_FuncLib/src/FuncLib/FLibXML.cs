using System;
using System.Linq;
using System.Xml;

namespace FuncLib
{
    internal static class FLibXML
    {
        public static bool CheckXPath(ref XmlDocument xDoc, string xPath)
        {
            try
            {
                XmlElement xRoot = xDoc.DocumentElement;
                XmlNode xSelectedNode;
                xSelectedNode = xRoot.SelectSingleNode(xPath);

                if (xSelectedNode != null)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch
            {
                return false;
            }
        }

        public const string AttributeValueEscapeSequence = "\u00A0";

        /// <summary>
        /// Converts any '=' signs in a string to a non-breaking space to allow
        /// parsing with the XPath utility since xml attribute values can
        /// contain '=' signs
        /// </summary>
        /// <param name="AttributeValue">String to be converted</param>
        /// <returns>String with '=' converted to a non-breaking space</returns>
        public static string EscapeAttributeValue(string AttributeValue)
        {
            return AttributeValue.Replace("=", AttributeValueEscapeSequence);
        }

        /// <summary>
        /// Converts any non-breaking spaces in a string to '=' to allow
        /// parsing with the XPath utility since xml attribute values can
        /// contain '=' signs
        /// </summary>
        /// <param name="AttributeValue">String to be converted</param>
        /// <returns>String with non-breaking spaces converted to '=' </returns>
        public static string UnEscapeAttributeValue(string AttributeValue)
        {
            return AttributeValue.Replace(AttributeValueEscapeSequence, "=");
        }

        /// <summary>
        /// Builds the XPath that locates the given XmlNode within its document
        /// </summary>
        public static string GetXPath(XmlNode xmlNode)
        {
            if (xmlNode.NodeType == XmlNodeType.Attribute)
            {
                // Then xmlNode is in fact an XmlAttribute object. The ParentNode property of 
                // an XmlAttribute always returns null, so we have to use the OwnerElement property instead.
                return string.Format("{0}/@{1}", GetXPath(((XmlAttribute)xmlNode).OwnerElement), xmlNode.Name);
            }
            if (xmlNode.ParentNode == null)
            {
                // only the outermost XmlDocument (the node whose OwnerDocument and ParentNode both return null) should get here. 
                return ""; // so the xpath for this node is just "". Furthermore, this "" will be prepended to "/node()[i]" outside of the initial recursive call.
            }

            return string.Format("{0}/node()[{1}]", GetXPath(xmlNode.ParentNode), GetNodePosition(xmlNode));
        }

        private static int GetNodePosition(XmlNode xmlNode)
        {
            //returns the position of xmlNode relative to its siblings.
            for (int i = 0; i < xmlNode.ParentNode.ChildNodes.Count; i++)
            {
                if (xmlNode.ParentNode.ChildNodes[i] == xmlNode)
                {
                    return i + 1;
                }
            }

            // xmlNode should always be found among its parent's ChildNodes, but just in case...
            throw new InvalidOperationException("Child xmlNode somehow not found in its parent's ChildNodes property.");
        }

        /// <summary>
        /// Splits an XPath/XMLElement value using the XPath utility to account 
        /// for XPaths with '=' signs in their values
        /// </summary>
        /// <param name="xDoc">The XML document used to validate the XPath</param>
        /// <param name="xpath">The xpath to be split</param>
        /// <returns>Array where array[0] is the xpath and array[1] is the value</returns>
        public static string[] SplitXPath(ref XmlDocument xDoc, string xpath)
        {
            string[] xparts = null;

            if (xpath.IndexOf("=") == -1)
                return xparts;

            string[] xSplit = xpath.Split('=');

            if (xSplit.Length < 2)
                return xparts;

            xparts = new string[2];
            bool bXPathExists = false;
            int i;
            for (i = 0; ((bXPathExists == false) && (i <= xSplit.GetUpperBound(0))); i++)
            {
                xparts[0] += xSplit[i]; //Add original = sign
                bXPathExists = CheckXPath(ref xDoc, xparts[0]);

                if (((bXPathExists == false) && (i < (xSplit.GetUpperBound(0) - 1))))
                    xparts[0] += '=';
            }

            //XPath Exists
            //Add rest to 'xparts[1]' with original '=' sign
            if (bXPathExists)
            {
                for (int j = i; j <= xSplit.GetUpperBound(0); j++)
                {
                    xparts[1] += xSplit[j];

                    if (j < xSplit.GetUpperBound(0))
                        xparts[1] += '=';
                }
            }

            return xparts;
        }

        /// <summary>
        /// Retrieves the new xml document with the set root node specified
        /// </summary>
        /// <param name="xRootNode"></param>
        /// <returns></returns>
        public static XmlDocument XMLDocumentNew(string xRootNode)
        {
            try
            {
                XmlDocument xDoc = new XmlDocument();
                xDoc.AppendChild(xDoc.CreateElement(xRootNode));
                return xDoc;
            }
            catch
            {
                return new XmlDocument();
            }
        }

        /// <summary>
        /// Adds a new element to an XML document
        /// </summary>
        /// <param name="xDoc">XML Document</param>
        /// <param name="xPath">The Parent XPath where to add the element</param>
        /// <param name="xNodeName">Name of the element</param>
        /// <param name="xElement">The element - Can be a node with children</param>
        /// <returns></returns>
        public static bool XMLElementAdd(ref XmlDocument xDoc, string xPath, string xNodeName, string xElement)
        {
            try
            {
                // Parent node
                XmlElement xChild = null;
                XmlNode xLookupNode = null;

                // Error Handling
                try
                {
                    xLookupNode = xDoc.SelectSingleNode(xPath);

                    if (xLookupNode == null)
                        return false;
                }
                catch
                {
                    return false;
                }

                // Set Elment
                xChild = xDoc.CreateElement(xNodeName);
                xChild.InnerXml = xElement;

                //Now, we add this element to xDoc:
                xLookupNode.AppendChild(xChild);

                return true;
            }
            catch
            {
                return false;
            }
        }
        /// <summary>
        /// Retrieves the Attribute collection for an xml node
        /// </summary>
        /// <param name="xDoc"></param>
        /// <param name="xPath"></param>
        /// <returns></returns>
        public static XmlAttributeCollection XMLGetAttributes(ref XmlDocument xDoc, string xPath)
        {
            try
            {
                if (XMLNodeExist(ref xDoc, xPath))
                {
                    XmlNode xLookupNode = xDoc.SelectSingleNode(xPath);
                    return xLookupNode.Attributes;
                }
                else
                    return null;
            }
            catch
            {
                return null;
            }
        }
        /// <summary>
        /// Gets an Xml Document from an Xml Document based on xpath
        /// </summary>
        /// <param name="xDoc"></param>
        /// <param name="xPath"></param>
        /// <returns></returns>
        public static XmlDocument XMLGetXmlDocumentFromXmlDocument(ref XmlDocument xDoc, string xPath)
        {
            try
            {
                if (XMLNodeExist(ref xDoc, xPath))
                {
                    XmlNode xLookupNode = xDoc.SelectSingleNode(xPath);
                    XmlDocument xRetDoc = new XmlDocument();
                    xRetDoc.LoadXml(xDoc.ImportNode(xLookupNode, true).OuterXml);
                    return xRetDoc;
                }
                else
                {
                    return new XmlDocument();
                }
            }
            catch
            {
                return new XmlDocument();
            }
        }
        /// <summary>
        /// Adds a node to an xml document
        /// </summary>
        /// <param name="xDoc">XML Document added to</param>
        /// <param name="xPath">XPath Or Index Of Where To Add The Node</param>
        /// <param name="xNodeName">Node Name To Add</param>
        /// <param name="xMode">Where to add the node in relation to the node in the xpath parameter</param>
        /// <returns></returns>
        public static bool XMLNodeAdd(ref XmlDocument xDoc, string xPath, string xNodeName, FLibXMLModes xMode)
        {
            return XMLNodeAdd(ref xDoc, xPath, xNodeName, string.Empty, new string[0], false, xMode);
        }
        /// <summary>
        /// Adds a node to an xml document
        /// </summary>
        /// <param name="xDoc">XML Document added to</param>
        /// <param name="xPath">XPath Or Index Of Where To Add The Node</param>
        /// <param name="xNodeName">Node Name To Add</param>
        /// <param name="xNodeAttributes">Node Attributes</param>
        /// <param name="xMode">Where to add the node in relation to the node in the xpath parameter</param>
        /// <returns></returns>
        public static bool XMLNodeAdd(ref XmlDocument xDoc, string xPath, string xNodeName, string[] xNodeAttributes, FLibXMLModes xMode)
        {
            return XMLNodeAdd(ref xDoc, xPath, xNodeName, string.Empty, xNodeAttributes, false, xMode);
        }
        /// <summary>
        /// Adds a node to an xml document
        /// </summary>
        /// <param name="xDoc">XML Document added to</param>
        /// <param name="xPath">XPath Or Index Of Where To Add The Node</param>
        /// <param name="xNodeName">Node Name To Add</param>
        /// <param name="xNodeAttributes">Node Attributes</param>
        /// <param name="CData">CData Cells</param>
        /// <param name="xMode">Where to add the node in relation to the node in the xpath parameter</param>
        /// <returns></returns>
        public static bool XMLNodeAdd(ref XmlDocument xDoc, string xPath, string xNodeName, string[] xNodeAttributes, bool CData, FLibXMLModes xMode)
        {
            return XMLNodeAdd(ref xDoc, xPath, xNodeName, string.Empty, xNodeAttributes, CData, xMode);
        }
        /// <summary>
        /// Adds a node to an xml document
        /// </summary>
        /// <param name="xDoc">XML Document added to</param>
        /// <param name="xPath">XPath Or Index Of Where To Add The Node</param>
        /// <param name="xNodeName">Node Name To Add</param>
        /// <param name="xNodeValue">Node Value</param>
        /// <param name="xMode">Where to add the node in relation to the node in the xpath parameter</param>
        /// <returns></returns>
        public static bool XMLNodeAdd(ref XmlDocument xDoc, string xPath, string xNodeName, string xNodeValue, FLibXMLModes xMode)
        {
            return XMLNodeAdd(ref xDoc, xPath, xNodeName, xNodeValue, new string[0], false, xMode);
        }
        /// <summary>
        /// Adds a node to an xml document
        /// </summary>
        /// <param name="xDoc">XML Document added to</param>
        /// <param name="xPath">XPath Or Index Of Where To Add The Node</param>
        /// <param name="xNodeName">Node Name To Add</param>
        /// <param name="xNodeValue">Node Value</param>
        /// <param name="CData">CData Cells</param>
        /// <param name="xMode">Where to add the node in relation to the node in the xpath parameter</param>
        /// <returns></returns>
        public static bool XMLNodeAdd(ref XmlDocument xDoc, string xPath, string xNodeName, string xNodeValue, bool CData, FLibXMLModes xMode)
        {
            return XMLNodeAdd(ref xDoc, xPath, xNodeName, xNodeValue, new string[0], CData, xMode);
        }
        /// <summary>
        /// Adds a node to an xml document
        /// </summary>
        /// <param name="xDoc">XML Document added to</param>
        /// <param name="xPath">XPath Or Index Of Where To Add The Node</param>
        /// <param name="xNodeName">Node Name To Add</param>
        /// <param name="xNodeValue">Node Value</param>
        /// <param name="xNodeAttributes">Node Attributes</param>
        /// <param name="CData">CData Cells</param>
        /// <param name="xMode">Where to add the node in relation to the node in the xpath parameter</param>
        /// <returns></returns>
        public static bool XMLNodeAdd(ref XmlDocument xDoc, string xPath, string xNodeName, string xNodeValue, string[] xNodeAttributes, bool CData = false, FLibXMLModes xMode = FLibXMLModes.Append)
        {
            try
            {
                // Parent Node
                XmlElement xChild = null;
                XmlNode xLookupNode = null;
                XmlNode xParentNode = null;
                // Attributes Expected As (Something=This)
                char delimiter = '=';
                try
                {
                    // Node To Add
                    xLookupNode = xDoc.SelectSingleNode(xPath);

                    if (xLookupNode == null)
                        return false;
                }
                catch
                {
                    return false;
                }

                // Set Child
                xChild = xDoc.CreateElement(xNodeName);

                // Update, update, update...
                if ((CData == false) && (xNodeValue.Trim().Length > 0))
                {
                    xChild.InnerText = UnEscapeAttributeValue(xNodeValue);
                }

                //Check For Attributes
                if (xNodeAttributes != null)
                {
                    string[] xDetails;
                    XmlAttribute xAttribute;

                    for (int i = 0; i <= xNodeAttributes.GetUpperBound(0); i++)
                    {
                        xDetails = xNodeAttributes[i].Split(delimiter);
                        xAttribute = xDoc.CreateAttribute(xDetails[0]);
                        xAttribute.Value = UnEscapeAttributeValue(xDetails[1]);
                        xChild.Attributes.Append(xAttribute);
                    }
                }

                // Add It
                switch (xMode)
                {
                    case FLibXMLModes.InsertBefore:
                        xParentNode = xLookupNode.ParentNode;
                        xParentNode.InsertBefore(xChild, xLookupNode);
                        break;
                    case FLibXMLModes.Append:
                        xLookupNode.AppendChild(xChild);
                        break;
                    case FLibXMLModes.InsertAfter:
                        xParentNode = xLookupNode.ParentNode;
                        xParentNode.InsertAfter(xChild, xLookupNode);
                        break;
                }

                //CData
                if ((CData == true) && (xNodeValue.Trim().Length > 0))
                {
                    xChild.AppendChild(xDoc.CreateCDataSection(UnEscapeAttributeValue(xNodeValue)));
                }

                //Empty Node
                if (xNodeValue.Trim().Length == 0)
                {
                    xChild.IsEmpty = true;
                }

                return true;
            }
            catch
            {
                return false;
            }
        }
        /// <summary>
        /// Modifies an Xml Doc Node
        /// </summary>
        /// <param name="xDoc">Xml Document</param>
        /// <param name="xpath">Xml Path</param>
        /// <param name="xNodeAttributes">Node attributes array with structure (ParameterName=ParameterValue)</param>
        /// <returns></returns>
        public static bool XMLNodeModify(ref XmlDocument xDoc, string xPath, string[] xNodeAttributes)
        {
            return XMLNodeModify(ref xDoc, xPath, string.Empty, xNodeAttributes, false);
        }
        /// <summary>
        /// Modifies an Xml Doc Node
        /// </summary>
        /// <param name="xDoc">Xml Document</param>
        /// <param name="xpath">Xml Path</param>
        /// <param name="xNodeAttributes">Node attributes array with structure (ParameterName=ParameterValue)</param>
        /// <returns></returns>
        public static bool XMLNodeModify(ref XmlDocument xDoc, string xPath, string[] xNodeAttributes, bool CData)
        {
            return XMLNodeModify(ref xDoc, xPath, string.Empty, xNodeAttributes, CData);
        }
        /// <summary>
        /// Modifies an Xml Doc Node
        /// </summary>
        /// <param name="xDoc">Xml Document</param>
        /// <param name="xpath">Xml Path</param>
        /// <param name="xNodeValue">Node Value</param>
        /// <returns></returns>
        public static bool XMLNodeModify(ref XmlDocument xDoc, string xPath, string xNodeValue)
        {
            return XMLNodeModify(ref xDoc, xPath, xNodeValue, new string[0], false);
        }
        /// <summary>
        /// Modifies an Xml Doc Node
        /// </summary>
        /// <param name="xDoc">Xml Document</param>
        /// <param name="xpath">Xml Path</param>
        /// <param name="xNodeValue">Node Value</param>
        /// <returns></returns>
        public static bool XMLNodeModify(ref XmlDocument xDoc, string xPath, string xNodeValue, bool CData)
        {
            return XMLNodeModify(ref xDoc, xPath, xNodeValue, new string[0], CData);
        }
        /// <summary>
        /// Modifies an Xml Doc Node
        /// </summary>
        /// <param name="xDoc">Xml Document</param>
        /// <param name="xPath">Xml Path</param>
        /// <param name="xNodeValue">Node Value</param>
        /// <param name="xNodeAttributes">Node attributes array with structure (ParameterName=ParameterValue)</param>
        /// <returns></returns>
        public static bool XMLNodeModify(ref XmlDocument xDoc, string xPath, string xNodeValue, string[] xNodeAttributes, bool CData)
        {
            try
            {
                // Node To Add
                XmlNode xLookupNode = null;
                // Delimiter - Attributes Expected In (Something=This) Format
                char delimiter = '=';

                if (XMLNodeExist(ref xDoc, xPath) == false)
                    return false;

                try
                {
                    xLookupNode = xDoc.SelectSingleNode(xPath);

                    if (xLookupNode == null)
                        return false;
                }
                catch
                {
                    return false;
                }

                // Update, update, update...
                if ((CData == false) && (xNodeValue.Trim().Length > 0))
                {
                    xLookupNode.InnerText = xNodeValue;
                }

                //Check For Attributes To Add
                if (xNodeAttributes != null)
                {
                    if (xNodeAttributes.Length > 0)
                    {
                        xLookupNode.Attributes.RemoveAll();

                        string[] xDetails;
                        XmlAttribute xAttribute;

                        for (int i = 0; i <= xNodeAttributes.GetUpperBound(0); i++)
                        {
                            xDetails = xNodeAttributes[i].Split(delimiter);
                            xAttribute = xDoc.CreateAttribute(xDetails[0]);
                            xAttribute.Value = UnEscapeAttributeValue(xDetails[1]);
                            xLookupNode.Attributes.Append(xAttribute);
                        }
                    }
                }

                //CData
                if ((CData == true) && (xNodeValue.Trim().Length > 0))
                {
                    xLookupNode.InnerXml = string.Empty;
                    xLookupNode.AppendChild(xDoc.CreateCDataSection(xNodeValue));
                }

                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Use to copy Xml Attributes
        /// </summary>
        /// <param name="xDoc">Xml Document</param>
        /// <param name="xPath">Xml Xpath</param>
        /// <param name="xAttributes">XmlAttributeCollection</param>
        /// <returns></returns>
        public static bool XMLNodeAttributeAdd(ref XmlDocument xDoc, string xPath, XmlAttributeCollection xNodeAttributes)
        {
            try
            {
                // Node To Add
                XmlNode xLookupNode = null;

                if (XMLNodeExist(ref xDoc, xPath) == false)
                    return false;

                try
                {
                    xLookupNode = xDoc.SelectSingleNode(xPath);

                    if (xLookupNode == null)
                        return false;
                }
                catch
                {
                    return false;
                }

                //Check For Attributes To Add
                if (xNodeAttributes != null)
                {
                    if (xNodeAttributes.Count > 0)
                    {
                        foreach (XmlAttribute xAttrib in xNodeAttributes)
                        {
                            XmlAttribute xNewAttribute = xDoc.CreateAttribute(xAttrib.Name);
                            xNewAttribute.Value = xAttrib.Value;
                            xLookupNode.Attributes.Append(xNewAttribute);
                        }
                    }
                }
                return true;
            }
            catch
            {
                return false;
            }
        }
        /// <summary>
        ///  Adds a new node or modify an existing node in an xml document
        /// </summary>
        /// <param name="xDoc">Xml Document</param>
        /// <param name="xPath">Xml Path</param>
        /// <param name="xNodeAttributes">Node attributes array with structure (ParameterName=ParameterValue)</param>
        public static bool XMLNodeAttributeModify(ref XmlDocument xDoc, string xPath, string[] xNodeAttributes)
        {
            try
            {
                // Node To Add
                XmlNode xLookupNode = null;
                // Delimiter - Attributes Expected In (Something=This) Format
                char delimiter = '=';

                if (XMLNodeExist(ref xDoc, xPath) == false)
                    return false;

                try
                {
                    xLookupNode = xDoc.SelectSingleNode(xPath);

                    if (xLookupNode == null)
                        return false;

                }
                catch
                {
                    return false;
                }

                //Check For Attributes To Add
                if (xNodeAttributes != null)
                {
                    if (xNodeAttributes.Length > 0)
                    {
                        string[] xDetails;
                        XmlAttribute xAttribute;

                        //For new Attributes
                        for (int i = 0; i <= xNodeAttributes.GetUpperBound(0); i++)
                        {
                            //Create Attribute
                            xDetails = xNodeAttributes[i].Split(delimiter);
                            xAttribute = xDoc.CreateAttribute(xDetails[0]);
                            xAttribute.Value = UnEscapeAttributeValue(xDetails[1]);

                            //Check For Existing Attribute
                            bool Found = false;
                            for (int j = 0; j < xLookupNode.Attributes.Count; j++)
                            {
                                if (xLookupNode.Attributes[j].Name == xAttribute.Name)
                                {
                                    xLookupNode.Attributes[j].Value = xAttribute.Value;
                                    Found = true;
                                    break;
                                }
                            }

                            //Add Attribute
                            if (!Found)
                            {
                                xLookupNode.Attributes.Append(xAttribute);
                            }
                        }
                    }
                }

                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Deletes an xml node
        /// </summary>
        /// <param name="xDoc">Xml Document</param>
        /// <param name="xPath">Xml Path</param>
        /// <param name="xNodeName">Node Name</param>
        public static bool XMLNodeDelete(ref XmlDocument xDoc, string xPath, string xNodeName)
        {
            try
            {
                // Node To Add
                XmlNode xRootNode = null;
                XmlNode xChildNode = null;

                // Error Handling
                try
                {
                    xRootNode = xDoc.SelectSingleNode(xPath);
                    xChildNode = xRootNode.SelectSingleNode(xNodeName);

                    if ((xRootNode == null) || (xChildNode == null))
                        return false;
                }
                catch
                {
                    return false;
                }

                //Delete Node
                xRootNode.RemoveChild(xChildNode);

                return true;
            }
            catch
            {
                return false;
            }
        }
        /// <summary>
        /// Returns True Or False If An Xml Node Exists Or Not
        /// </summary>
        /// <param name="xDoc">Xml Document</param>
        /// <param name="xPath">Xml Path</param>
        /// <returns></returns>
        public static bool XMLNodeExist(ref XmlDocument xDoc, string xPath)
        {
            try
            {
                XmlNode xLookupNode = xDoc.SelectSingleNode(xPath);

                if (xLookupNode != null)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch
            {
                return false;
            }
        }
        /// <summary>
        /// Returns The Inner Text Of A Given Xml Node
        /// </summary>
        /// <param name="xDoc">Xml Document</param>
        /// <param name="xPath">Xml Path</param>
        /// <returns></returns>
        public static string XMLNodeGetInnerText(ref XmlDocument xDoc, string xPath)
        {
            string strRetVal = string.Empty;

            try
            {
                if (XMLNodeExist(ref xDoc, xPath) == false)
                    return strRetVal;

                return xDoc.SelectSingleNode(xPath).InnerText;
            }
            catch
            {
                return string.Empty;
            }
        }
        /// <summary>
        /// Get The Value Of An Xml Node Attribute
        /// </summary>
        /// <param name="xDoc">Xml Document</param>
        /// <param name="xPath">Xml Path</param>
        /// <param name="xAttribute">Xml Attribute</param>
        /// <returns></returns>
        public static string XMLNodeGetAttributeValue(ref XmlDocument xDoc, string xPath, string xAttribute)
        {
            string strRetVal = string.Empty;

            try
            {
                if (XMLNodeExist(ref xDoc, xPath) == false)
                    return strRetVal;

                return xDoc.SelectSingleNode(xPath).Attributes[xAttribute].Value;
            }
            catch
            {
                return string.Empty;
            }
        }
        /// <summary>
        /// Returns The Name Of An Xml Node
        /// </summary>
        /// <param name="xDoc">Xml Document</param>
        /// <param name="xPath">Xml Path</param>
        /// <returns></returns>
        public static string XMLNodeName(ref XmlDocument xDoc, string xPath)
        {
            try
            {
                XmlNode xLookupNode = xDoc.SelectSingleNode(xPath);

                if (xLookupNode != null)
                {
                    return xLookupNode.Name;
                }
                else
                {
                    return null;
                }
            }
            catch
            {
                return null;
            }
        }

    }
}
