/*
 * Marker attribute for properties and fields that carries no data.
 */
using System;

namespace Serialization
{
	[AttributeUsage(AttributeTargets.Property | AttributeTargets.Field)]
	public class DoNotSerialize : Attribute
	{ }
}
