/*
 * Attribute that takes one string argument and discards it unused.
 */
using System;

namespace A
{
    internal class AssemblyInfoAttribute : System.Attribute
    {
        public AssemblyInfoAttribute(string str)
        {
        }
    }
}
