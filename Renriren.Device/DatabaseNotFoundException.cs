/*
 * Exception that always carries the same fixed message about a missing database.
 */
using System;

namespace Renriren.Device
{
    public class DatabaseNotFoundException : Exception
    {
        public DatabaseNotFoundException() : base("Could not create connection. The specified database was not found.")
        {

        }
    }
}
