/*
 * Marks a property as a database field; InsertOnly is false unless passed in.
 */
using System;

namespace Renriren.Device
{
    [AttributeUsage(AttributeTargets.Property)]
    public class DatabaseField : Attribute
    {
        public bool InsertOnly { get; set; }

        public DatabaseField(bool insertOnly = false)
        {
            InsertOnly = insertOnly;
        }
    }
}
