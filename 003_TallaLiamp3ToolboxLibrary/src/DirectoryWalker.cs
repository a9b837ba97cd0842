/*
 * Walks a directory tree depth-first, passing each file and, when recursion is on, each
 * subdirectory to caller-supplied delegates together with its depth. A cancel flag is passed by
 * ref to every callback and every recursive frame, so any callback can stop the whole walk. The
 * Walk overloads start from the given or stored root; the parameterless and object-state ones then
 * call the completion delegate, and the object-state signature fits a WaitCallback. NumberOfFiles
 * is a separate recursive count that calls no delegate.
 */
using System;
using System.IO;


namespace TallaLia.mp3Toolbox.Library
{
   public class DirectoryWalker
   {
      private string _sRootDir = "";
      private bool   _bRecurseDirectories = true;

      /// <summary>
      /// A callback stops the walk by setting bCancel to true; because it is a ref, the value
      /// reaches every enclosing DoWalk frame.
      /// </summary>
      public delegate void ProcessDirCallback( System.IO.DirectoryInfo dir, int level, ref bool bCancel );
      public delegate void ProcessFileCallback( FileInfo file, int level, ref bool bCancel );
      public delegate void ProcessOnComplete();

      private ProcessDirCallback _dirCallback = null;
      private ProcessFileCallback _fileCallback = null;
      private ProcessOnComplete _threadCallback = null;

      public DirectoryWalker( bool   bRecurseDirectories, 
                              ProcessDirCallback dirCallback, 
                              ProcessFileCallback fileCallback )
      {
         _bRecurseDirectories = bRecurseDirectories;

         _dirCallback = dirCallback;
         _fileCallback = fileCallback;
      }

      public DirectoryWalker( bool   bRecurseDirectories, 
                              ProcessDirCallback dirCallback, 
                              ProcessFileCallback fileCallback,
                              ProcessOnComplete  threadCallback,
                              string rootDir) : this (bRecurseDirectories, dirCallback, fileCallback)
      {
         _sRootDir = rootDir;
         _threadCallback = threadCallback;
      }

      /// <summary>
      /// Counts all nested files even when _bRecurseDirectories is false; a folder that throws
      /// while being listed adds nothing.
      /// </summary>
      public int NumberOfFiles( string rootDir )
      {
         int iCount = 0;
         DoNumberOfFiles( new System.IO.DirectoryInfo(rootDir), ref iCount );
         return iCount ;
      }
   
      /// <summary>
      /// The two try blocks are separate so that a folder whose files cannot be listed still has
      /// its subfolders counted.
      /// </summary>
      private void DoNumberOfFiles( System.IO.DirectoryInfo dir, ref int iCount )
      {
         try
         {
            iCount += dir.GetFiles().Length;
         }
         catch{}
         try
         {
            foreach ( System.IO.DirectoryInfo subDir in dir.GetDirectories() )
               DoNumberOfFiles( subDir, ref iCount );
         }
         catch{}
      }

      /// <summary>
      /// Stores rootDir for later parameterless walks, but unlike the other overloads it never
      /// calls the completion delegate.
      /// </summary>
      public void Walk(string rootDir)
      {
         bool bCancel=false;

         _sRootDir = rootDir;

         DoWalk( new System.IO.DirectoryInfo(_sRootDir), 0, ref bCancel );
      }

      public void Walk()
      {
         bool bCancel=false;

		 DoWalk( new System.IO.DirectoryInfo(_sRootDir), 0, ref bCancel );

		 if (_threadCallback != null)
			 _threadCallback();
      }

	  public void Walk(Object state)
	  {
		 bool bCancel=false;

		 DoWalk( new System.IO.DirectoryInfo(_sRootDir), 0, ref bCancel );

		 if (_threadCallback != null)
			 _threadCallback();
	  }

      /// <summary>
      /// A folder's files are reported before its subfolders. The root's files get level 0, and
      /// each subfolder is reported with its parent's level, so a child of the root is reported at
      /// level 0 and its files at level 1.
      /// </summary>
      private void DoWalk( System.IO.DirectoryInfo dir, int level, ref bool bCancel )
      {
         if (!bCancel)
         {
            try
            {
               foreach ( System.IO.FileInfo file in dir.GetFiles() )
               {
                  // An exception from the file callback is swallowed, so one failing file does not
                  // stop the others.
                  try
                  {
                     if ( _fileCallback != null )
                     {
                        _fileCallback( file, level, ref bCancel );
                        // Returning here also skips this folder's subfolder phase.
                        if( bCancel )
                           return;
                     }
                  } 
                  catch
                  {
                  }
               }
            }
            catch{}
            if ( _bRecurseDirectories )
            {
               try
               {
                  foreach ( System.IO.DirectoryInfo subDir in dir.GetDirectories() )
                  {
                     try
                     {
                        if ( _dirCallback != null )
                        {
                           _dirCallback( subDir, level, ref bCancel );
                           // A cancel from the directory callback also prevents descending into
                           // that folder.
                           if( bCancel )
                              break;
                        }
                        // bCancel is shared by ref, so a cancel deep down ends this folder's
                        // loop too, before the next subfolder is reported.
                        DoWalk( subDir, level+1, ref bCancel );
                        if( bCancel )
                           break;
                     }
                     catch{}
                  }
               }
               catch{}
            }
         }
      }
   }
}
