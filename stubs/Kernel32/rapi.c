/* Stand-in for ActiveSync's rapi.dll. Flash-Cards only asks whether this library can be loaded,
   to learn whether ActiveSync is installed; the device calls go through the OpenNETCF stand-in. */
int rapi_stand_in;
