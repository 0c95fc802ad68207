''' <summary>
''' Firmware Update Mode
''' </summary>
''' <remarks>
''' All firmware updates should go through 3 steps:
''' 1. Check for Update
'''     If updates exist,
'''         show the list of updates and options, use IgnoreOnce or IgnoreForever
'''         If user selects update, go to step 2.
'''     If no updates, 
'''         Go to step 3.
''' 2. Update
'''     Perform update via UpdateManager
'''     "Reboot Now" or "Reboot Later"
'''         If Reboot Now, next step is 3.
'''         If Reboot Later, allow controller to shut down on its terms.
''' 3. Updated
'''     No options here, as the firmware has been updated via Step 2.
'''     Just display what happened and let user continue using controller.
'''     
''' The user should be barred from using the controller between starting the install and rebooting the controller.
''' </remarks>
Public Enum FirmwareUpdateMode
    ''' <summary>
    ''' Members take the implicit values 0 to 4 and are not in the order of the steps above.
    ''' Inserting a member shifts the value of every member after it.
    ''' </summary>
    None
    IgnoreOnce
    IgnoreForever
    Updated
    Updating
End Enum
