using System;

namespace TallaLia.mp3Toolbox.Library
{
	// Summary: Exception thrown when a volume can not be accessed.
	public class VolumeAccessException : ApplicationException
	{
		/// <summary>
		/// Takes no arguments; the message is fixed and carries no volume name.
		/// </summary>
		public VolumeAccessException() : base( "The volume could not be accessed and may be offline." )
		{
		}
	}

	// Summary: Exception thrown when the drive is a different type from expected.
	public class InvalidVolumeTypeException : ApplicationException
	{
		/// <summary>
		/// Same fixed-message pattern, with no inner exception.
		/// </summary>
		public InvalidVolumeTypeException() : base( "This action cannot be performed because of the volume is of the wrong type." )
		{
		}
	}
}
